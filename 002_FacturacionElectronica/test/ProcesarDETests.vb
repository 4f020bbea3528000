Imports System.IO
Imports FacturacionElectronica

''' <summary>
''' These tests drive ProcesarDE and Ws against the stub API and the test database. They share
''' VENTAS rows, the stub's online flag and the files under /tmp/fe, so they rely on the
''' assembly-wide setting that disables parallel runs.
''' </summary>
Public Class ProcesarDETests
    Private Const Sincrono As String = "/api/150/de/sincrono"
    Private Const Asincrono As String = "/api/150/de/lote"

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts from the default
    ''' configuration, including the tests that change the URL or the online flag.
    ''' </summary>
    Public Sub New()
        Configurar()
    End Sub

    <Fact>
    Public Sub SincronoAceptadoGuardaLaRespuesta()
        NuevaVenta(101)
        ' Dialogos is created before the call that may show a message box, so its timer closes the
        ' box and records its text while the call waits on the dialog.
        Using dialogos As New Dialogos
            ' .Result blocks until processing ends. True means the stub accepted the document,
            ' after which the CDC, operation id, signed XML and state must all be stored on row
            ' 101.
            Assert.True(New ProcesarDE(1).ProcesarSincrono(Documento(101), Sincrono, New List(Of Ws.Header), Ventas, 101).Result)
            Assert.Empty(dialogos.Textos)
        End Using
        Dim cdc As String = Venta(101, "CDC")
        Assert.Matches("^\d{44}$", cdc)
        Assert.True(Venta(101, "ID_OPERACION") > 0)
        Assert.Contains(cdc, Venta(101, "XML_FIRMADO"))
        Assert.Equal("Aprobado", Venta(101, "ESTADOSET"))
    End Sub

    <Fact>
    Public Sub SincronoRechazadoMuestraElMensajeYNoGuarda()
        NuevaVenta(102)
        Using dialogos As New Dialogos
            ' A total of 0 makes the stub reject the document. Exactly one message is expected,
            ' with the "Atencion(ProcesarSincrono):" prefix and the word "total", and the CDC must
            ' stay NULL.
            Assert.False(New ProcesarDE(1).ProcesarSincrono(Documento(102, total:=0), Sincrono, New List(Of Ws.Header), Ventas, 102).Result)
            Assert.StartsWith("Atencion(ProcesarSincrono):" & vbCrLf, Assert.Single(dialogos.Textos))
            Assert.Contains("total", dialogos.Textos(0))
        End Using
        Assert.IsType(Of DBNull)(Venta(102, "CDC"))
    End Sub

    <Fact>
    Public Sub LoteMuestraElRechazadoGuardaElAceptadoYSuEstado()
        NuevaVenta(201) : NuevaVenta(202)
        Using dialogos As New Dialogos
            ' The batch has 201 valid and 202 with a total of 0. Only 202 is reported, with its
            ' establishment, point and number taken from the document. 201 gets its CDC, batch
            ' number and the Aprobado state.
            Call New ProcesarDE(1).ProcesarAsincrono(Lote(Documento(201), Documento(202, total:=0)), Asincrono, Nothing, Ventas, Comprobantes(201, 202), 1).Wait()
            Dim texto = Assert.Single(dialogos.Textos)
            Assert.StartsWith("Documento Electronico incorrecto " & vbCrLf & "Sucursal = 1" & vbCrLf & "Pto. Expedicion = 2" & vbCrLf & "Numero = 202", texto)
        End Using
        Assert.Matches("^\d{44}$", Venta(201, "CDC"))
        Assert.NotEqual("", Venta(201, "NUMEROLOTE"))
        Assert.Equal("Aprobado", Venta(201, "ESTADOSET"))
        Assert.IsType(Of DBNull)(Venta(202, "CDC"))
    End Sub

    <Fact>
    Public Sub LoteEnviaLosEncabezadosDelLlamador()
        ' Points the configuration to port 18081, where the HttpListener below receives the
        ' request instead of the stub.
        Configurar(url:="http://127.0.0.1:18081")
        Dim oyente As New Net.HttpListener
        oyente.Prefixes.Add("http://127.0.0.1:18081/")
        oyente.Start()
        ' The listener answers only the first request. It returns status 400 with the incoming
        ' Authorization header echoed in "message", so the expected dialog text proves that the
        ' caller's header reached the request.
        oyente.GetContextAsync().ContinueWith(Sub(t)
                                                  Dim cuerpo = Text.Encoding.UTF8.GetBytes("{""message"":""" & t.Result.Request.Headers("Authorization") & """}")
                                                  t.Result.Response.StatusCode = 400
                                                  t.Result.Response.OutputStream.Write(cuerpo, 0, cuerpo.Length)
                                                  t.Result.Response.Close()
                                              End Sub)
        Using dialogos As New Dialogos
            Call New ProcesarDE(1).ProcesarAsincrono(Lote(Documento(221)), Asincrono, New List(Of Ws.Header) From {New Ws.Header("Authorization", "Bearer clave")}, Ventas, Comprobantes(221), 1).Wait()
            Assert.Equal({"Atención API:" & vbCrLf & "Bearer clave"}, dialogos.Textos)
        End Using
        ' The next test's constructor restores the usual URL.
        oyente.Stop()
    End Sub

    <Fact>
    Public Sub LoteGuardadoMarcaSusFilas()
        NuevaVenta(211) : NuevaVenta(212)
        ' While the stub is offline, the batch is expected to show the single connection message
        ' and mark both rows as GUARDADO. The Finally block puts the stub back online even when an
        ' assertion fails.
        SetEnLinea(False)
        Try
            Using dialogos As New Dialogos
                Call New ProcesarDE(1).ProcesarAsincrono(Lote(Documento(211), Documento(212)), Asincrono, Nothing, Ventas, Comprobantes(211, 212), 1).Wait()
                Assert.Equal({"No se pudo conectar con la SET, por favor intentelo más tarde..."}, dialogos.Textos)
            End Using
        Finally
            SetEnLinea(True)
        End Try
        Assert.Equal({"GUARDADO", "GUARDADO"}, {Venta(211, "ESTADOSET"), Venta(212, "ESTADOSET")})
    End Sub

    <Fact>
    Public Sub ActualizarPorLotesGuardaLosEstadosYMuestraLosNoAprobados()
        ' Sends the batch straight through Ws to get its batch number and CDCs. The VENTAS rows
        ' are then created with those CDCs so that ActualizarPorLotes can match them. Document 302
        ' uses the receiver RUC that the stub rejects.
        Dim respuesta = New Ws()._post(Asincrono, Lote(Documento(301), Documento(302, rucReceptor:="80000005-1"))).Result
        Dim rs = Newtonsoft.Json.JsonConvert.DeserializeObject(Of EsquemasFacturacionElectronica.DocmentoElectronicoAsincronoResponse.OK201)(respuesta.Content)
        NuevaVenta(301, cdc:=rs.resultados(0).cdc) : NuevaVenta(302, cdc:=rs.resultados(1).cdc)
        ' Waits 1.2 seconds before querying the batch. The assertions below rely on its results
        ' being ready by then.
        Threading.Thread.Sleep(1200)
        Using dialogos As New Dialogos
            Call New ProcesarDE(1).ActualizarPorLotes(rs.numeroLote, Ventas)
            Dim texto = Assert.Single(dialogos.Textos)
            ' Only the document that was not approved produces a message, identified by its
            ' NUMVENTA, "0010020000302".
            Assert.StartsWith("Comprobante con Numero 0010020000302 con estado = 'Rechazado'," & vbCrLf & "Mensaje:RUC del receptor", texto)
        End Using
        Assert.Equal({"Aprobado", "Rechazado"}, {Venta(301, "ESTADOSET"), Venta(302, "ESTADOSET")})
        ' For the approved row, the stored message is "Aprobado" followed by CRLF.
        Assert.Equal("Aprobado" & vbCrLf, Venta(301, "MENSAJESET"))
        Assert.Contains("verificador", Venta(302, "MENSAJESET"))
    End Sub

    <Fact>
    Public Sub ActualizarPorLotesDeUnLoteDesconocido()
        Using dialogos As New Dialogos
            ' For an unknown batch, two messages are expected in order: the API error from
            ' ConsultaPorLote, then the notice that the batch's documents could not be received.
            Call New ProcesarDE(1).ActualizarPorLotes("999999", Ventas)
            Assert.Equal(2, dialogos.Textos.Count)
            Assert.StartsWith("Atencion(ConsultaPorLote):" & vbCrLf, dialogos.Textos(0))
            Assert.Equal("No se pudo recibir los Comprobantes Electronicos del lote Nº999999", dialogos.Textos(1))
        End Using
    End Sub

    <Fact>
    Public Sub CorreoDelAprobadoConSuKude()
        ' Client 7 has an email address, and both sales belong to client 7, so any approved sale
        ' can be mailed to that address.
        Ejecutar("DELETE FROM CLIENTES WHERE CODCLIENTE = 7")
        Ejecutar("INSERT INTO CLIENTES (CODCLIENTE, EMAIL) VALUES (7, 'cliente7@correo.example')")
        NuevaVenta(401, 7) : NuevaVenta(402, 7)
        Dim proceso As New ProcesarDE(1)
        ' The batch goes out while the stub reports offline, with the extra True argument. The
        ' later update reads the batch number from row 401, so this path is expected to store it.
        SetEnLinea(False)
        Using dialogos As New Dialogos
            Call proceso.ProcesarAsincrono(Lote(Documento(401), Documento(402, rucReceptor:="80000005-1")), Asincrono, Nothing, Ventas, Comprobantes(401, 402), 1, True).Wait()
        End Using
        SetEnLinea(True)
        Ejecutar("UPDATE VENTAS SET KUDE = @p0 WHERE CODVENTA IN (401, 402)", Kude())
        Threading.Thread.Sleep(1200)
        ' Counting the files beforehand lets the test check that exactly one new mail was written.
        Dim antes = Directory.GetFiles("/tmp/fe/correo").Length
        Using dialogos As New Dialogos
            proceso.ActualizarPorLotes(Venta(401, "NUMEROLOTE"), Ventas)
            ' The single message is the rejection of 402, whose receiver RUC fails.
            Assert.Single(dialogos.Textos)
        End Using
        ' The newest file is taken as the mail. It must be addressed to client 7 and attach
        ' KUDE_<cdc>.pdf for the approved sale 401.
        Dim correos = Directory.GetFiles("/tmp/fe/correo").OrderBy(Function(f) File.GetLastWriteTimeUtc(f)).ToList()
        Assert.Equal(antes + 1, correos.Count)
        Dim correo = File.ReadAllText(correos.Last)
        Assert.Contains("To: cliente7@correo.example", correo)
        Assert.Contains("KUDE_" & Venta(401, "CDC") & ".pdf", correo)
    End Sub

    <Fact>
    Public Sub GetRespondeYSeDetieneSinConexionOSinUrl()
        ' A GET with the numeroLote header returns the stub's 400 response, with the number in its
        ' content.
        Dim respuesta = New Ws()._get("/api/150/consulta/lote", Nothing, {New Ws.Header("numeroLote", "999999")})
        Assert.Equal(400, CInt(respuesta.StatusCode))
        Assert.Contains("999999", respuesta.Content)
        Using dialogos As New Dialogos
            ' With the online flag at 0, and then with a NULL URL, _get returns Nothing. Each case
            ' adds its own message, in call order.
            Configurar(enLinea:=0)
            Assert.Null(New Ws()._get("/api/150/consulta/lote"))
            Configurar(url:=Nothing)
            Assert.Null(New Ws()._get("/api/150/consulta/lote"))
            Assert.Equal({"Atencion(_get):" & vbCrLf & "No se pudo obtener conexión con la SET.", "Atencion: " & vbCrLf & "Debe configurar la url para el envío de comprobantes electrónicos"}, dialogos.Textos)
        End Using
    End Sub

    <Fact>
    Public Sub ImprimirKudeMandaElPdfALaImpresoraYBorraElTemporal()
        ' A fresh directory for each run lets the final Empty check see only files left by this
        ' test.
        Dim direccion = Directory.CreateDirectory(Path.Combine(Path.GetTempPath, "kude" & Guid.NewGuid.ToString("N"))).FullName
        ' Sale 501 has no KUDE, so after 1.5 seconds no printer output may exist.
        File.Delete("/tmp/fe/kude.prn")
        NuevaVenta(501)
        Using dialogos As New Dialogos
            ProcesarDE.imprimirKude(501, direccion, "KUDE", Ventas)
        End Using
        Threading.Thread.Sleep(1500)
        Assert.False(File.Exists("/tmp/fe/kude.prn"))
        ' With a KUDE, the printer output appears asynchronously. The loop polls 50 times at 200
        ' ms, up to 10 seconds, until the file is non-empty.
        NuevaVenta(502, kude:=Kude())
        ProcesarDE.imprimirKude(502, direccion, "KUDE", Ventas)
        For i = 1 To 50
            If File.Exists("/tmp/fe/kude.prn") AndAlso New FileInfo("/tmp/fe/kude.prn").Length > 0 Then Exit For
            Threading.Thread.Sleep(200)
        Next
        ' The PDF must reach the printer as PostScript, and the temporary PDF must be deleted from
        ' the directory.
        Assert.StartsWith("%!PS", File.ReadAllText("/tmp/fe/kude.prn"))
        Assert.Empty(Directory.GetFiles(direccion))
        ' ImprimirPDF throws FileNotFoundException when the PDF does not exist.
        Assert.Throws(Of FileNotFoundException)(Sub() Ws.ImprimirPDF(Path.Combine(direccion, "no-existe.pdf"), "KUDE"))
    End Sub
End Class
