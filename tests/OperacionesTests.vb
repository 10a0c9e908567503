''' <summary>
''' Each operation of the client, called as a program calls it, against the stand-in for the
''' service on a free loopback port: a new stand-in for each test, with one token of the
''' emitter and folios of types 33, 39 and 52 loaded.
''' </summary>
Public Class OperacionesTests
    Implements IDisposable

    Private Const EMISOR As String = "76111111-1"

    Private Const RECEPTOR As String = "76222222-2"

    Private Const AMBIENTE As String = "CERTIFICACION"

    Private ReadOnly servicio As Servicio

    Private ReadOnly cliente As New APIFACTURAELECTRONICACHILE()

    ''' <summary>
    ''' The emitter's token. Every folio, document, book and RCOF call made with it belongs to
    ''' EMISOR.
    ''' </summary>
    Private ReadOnly token As String

    Public Sub New()
        Dim libre As New TcpListener(IPAddress.Loopback, 0)
        libre.Start()
        Dim puerto = CType(libre.LocalEndpoint, IPEndPoint).Port
        libre.Stop()
        Me.servicio = New Servicio(puerto, {EMISOR & ":clave-emisor", RECEPTOR & ":clave-receptor"})
        Me.servicio.Iniciar()
        ' This must come before TokenDe, since ObtenerToken is sent to whatever Url the client
        ' holds.
        Me.cliente.Url = Me.servicio.Url
        Me.token = Me.TokenDe(EMISOR)
        ' Tests depend on these ranges. Type 33 runs 5 to 9, so the first 33 issued gets folio 5
        ' and the next gets 6. Types 39 and 52 start at 1.
        Me.cliente.CargaFolio(Caf(33, 5, 9), AMBIENTE, Me.token)
        Me.cliente.CargaFolio(Caf(39, 1, 100), AMBIENTE, Me.token)
        Me.cliente.CargaFolio(Caf(52, 1, 9), AMBIENTE, Me.token)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Me.servicio.Detener()
    End Sub

    Private Function TokenDe(ByVal rut As String) As String
        Return Campo(Me.cliente.ObtenerToken(rut, If(rut = EMISOR, "clave-emisor", "clave-receptor")), "TOKEN")
    End Function

    ''' <summary>
    ''' Reads field nombre of item i of the answer's return. Most operations answer with a single
    ''' item, so i defaults to 0.
    ''' </summary>
    Private Shared Function Campo(ByVal respuesta As ArregloDeEstructuras, ByVal nombre As String, Optional ByVal i As Integer = 0) As String
        Return respuesta.Any(i)(nombre).InnerText
    End Function

    Private Shared Function Caf(ByVal tipo As Integer, ByVal desde As Integer, ByVal hasta As Integer) As String
        Return (<AUTORIZACION><CAF version="1.0"><DA><RE><%= EMISOR %></RE><RS>COMERCIAL DEMO</RS><TD><%= tipo %></TD>
                    <RNG><D><%= desde %></D><H><%= hasta %></H></RNG></DA></CAF></AUTORIZACION>).ToString()
    End Function

    Private Shared Function Dte(ByVal tipo As Integer, ByVal fecha As String, ByVal monto As Integer, Optional ByVal folio As Integer = 0) As String
        Return (<DTE version="1.0"><Documento><Encabezado>
                    <IdDoc><TipoDTE><%= tipo %></TipoDTE><Folio><%= folio %></Folio><FchEmis><%= fecha %></FchEmis></IdDoc>
                    <Emisor><RUTEmisor><%= EMISOR %></RUTEmisor></Emisor>
                    <Receptor><RUTRecep><%= RECEPTOR %></RUTRecep><CorreoRecep>receptor@ejemplo.cl</CorreoRecep></Receptor>
                    <Totales><MntTotal><%= monto %></MntTotal></Totales></Encabezado></Documento></DTE>).ToString()
    End Function

    ''' <summary>
    ''' Issues a DTE of the emitter to the receiver with ASIGNAFOLIO "1" and gives its folio.
    ''' </summary>
    Private Function Emitir(ByVal tipo As Integer, Optional ByVal fecha As String = "2026-12-01", Optional ByVal monto As Integer = 1190) As String
        Return Campo(Me.cliente.ProcesaDte(Dte(tipo, fecha, monto), "<Adicional>Pagado al contado</Adicional>", "1", "TERMICO", AMBIENTE, Me.token), "FOLIO")
    End Function

    Private Shared Function TextoPdf(ByVal respuesta As ArregloDeEstructuras) As String
        Dim pdf = Text.Encoding.GetEncoding("ISO-8859-1").GetString(Convert.FromBase64String(Campo(respuesta, "PDF")))
        Assert.StartsWith("%PDF-", pdf)
        Return pdf
    End Function

    <Fact>
    Public Sub ObtenerTokenDaUnTokenALaCuentaConSuClave()
        Assert.Matches("^[0-9a-f]{32}$", Me.TokenDe(RECEPTOR))
    End Sub

    <Fact>
    Public Sub ValidarTokenExtDiceDeQuienEsElToken()
        Dim respuesta = Me.cliente.ValidarTokenExt(Me.token)
        Assert.Equal("VALIDO", Campo(respuesta, "ESTADO"))
        Assert.Equal(EMISOR, Campo(respuesta, "RUT"))
    End Sub

    <Fact>
    Public Sub CargaFolioGuardaElRangoDelCaf()
        ' Type 61 is not loaded in the constructor, so this adds a new range and echoes its
        ' bounds.
        Dim respuesta = Me.cliente.CargaFolio(Caf(61, 20, 29), AMBIENTE, Me.token)
        Assert.Equal({"61", "20", "29"}, {Campo(respuesta, "TIPODTE"), Campo(respuesta, "DESDE"), Campo(respuesta, "HASTA")})
    End Sub

    <Fact>
    Public Sub ConsultaFoliosCuentaLosFoliosSinUsarUnaVezAunqueElCafSeCargueDeNuevo()
        Me.Emitir(33)
        ' Reloading the same CAF adds nothing, because a range of the same account, AMBIENTE and
        ' type with the same DESDE is already kept. Range 5 to 9 holds 5 folios, folio 5 is used,
        ' so DISPONIBLES is 4.
        Me.cliente.CargaFolio(Caf(33, 5, 9), AMBIENTE, Me.token)
        Dim respuesta = Me.cliente.ConsultaFolios("33", AMBIENTE, Me.token)
        Assert.Single(respuesta.Any)
        Assert.Equal({"5", "9", "4"}, {Campo(respuesta, "DESDE"), Campo(respuesta, "HASTA"), Campo(respuesta, "DISPONIBLES")})
    End Sub

    <Fact>
    Public Sub ProcesaDteEmiteConElFolioDadoYAsignaElPrimeroLibre()
        ' With ASIGNAFOLIO "0" the XML's folio 7 is accepted because it lies in 5 to 9 and is
        ' unused. The assigned call that follows still takes the lowest free folio, 5, not 8.
        Dim respuesta = Me.cliente.ProcesaDte(Dte(33, "2026-12-01", 1190, 7), "", "0", "LASER", AMBIENTE, Me.token)
        Assert.Equal({"33", "7", "EMITIDO"}, {Campo(respuesta, "TIPODTE"), Campo(respuesta, "FOLIO"), Campo(respuesta, "ESTADO")})
        Assert.Equal("5", Me.Emitir(33))
    End Sub

    <Fact>
    Public Sub ConsultaXmlDevuelveElDteConSuFolio()
        Dim folio = Me.Emitir(33)
        Dim xml = Campo(Me.cliente.ConsultaXml("33", folio, AMBIENTE, Me.token), "XML")
        Assert.Contains("<Folio>5</Folio>", xml)
        Assert.Contains("<RUTRecep>" & RECEPTOR & "</RUTRecep>", xml)
    End Sub

    <Fact>
    Public Sub ConsultaEstadoDteDaElEstadoDelDocumento()
        Dim folio = Me.Emitir(33)
        Dim respuesta = Me.cliente.ConsultaEstadoDte("33", folio, AMBIENTE, Me.token)
        ' A new document has ESTADO "EMITIDO" and an empty EVENTO until the receiver records one.
        Assert.Equal({"EMITIDO", ""}, {Campo(respuesta, "ESTADO"), Campo(respuesta, "EVENTO")})
    End Sub

    <Fact>
    Public Sub ConsultaPdfDaElPdfDelDocumentoPropio()
        Dim folio = Me.Emitir(33)
        Dim pdf = TextoPdf(Me.cliente.ConsultaPdf("33", folio, AMBIENTE, Me.token))
        Assert.Contains("DTE tipo 33 folio 5", pdf)
        Assert.Contains("Tipo de impreso: TERMICO", pdf)
        Assert.Contains("Pagado al contado", pdf)
    End Sub

    <Fact>
    Public Sub ConsultaPdfRecepcionDaElPdfDeUnDocumentoRecibido()
        Dim folio = Me.Emitir(33)
        Dim pdf = TextoPdf(Me.cliente.ConsultaPdfRecepcion(EMISOR, "33", folio, AMBIENTE, Me.TokenDe(RECEPTOR)))
        Assert.Contains("Emisor: " & EMISOR, pdf)
    End Sub

    <Fact>
    Public Sub ConsultaPdfBoletaHallaLaBoletaPorSuFechaYMonto()
        Dim folio = Me.Emitir(39, "2026-12-03", 4500)
        ' The boleta is found by emitter, type and folio, and its date and amount must both equal
        ' the ones sent. This is called here with the receiver's token.
        Dim pdf = TextoPdf(Me.cliente.ConsultaPdfBoleta(EMISOR, "2026-12-03", "4500", "39", folio, AMBIENTE, Me.TokenDe(RECEPTOR)))
        Assert.Contains("Monto total: 4500", pdf)
    End Sub

    <Fact>
    Public Sub NotificaDteEnviaElDocumentoAlReceptorYALaCopia()
        Dim folio = Me.Emitir(33)
        Dim respuesta = Me.cliente.NotificaDte("33", folio, "1", "contabilidad@ejemplo.cl", Me.token)
        ' The DTE's CorreoRecep comes first and EMAILCC second, joined by a comma. An empty
        ' address would be left out.
        Assert.Equal("receptor@ejemplo.cl,contabilidad@ejemplo.cl", Campo(respuesta, "DESTINATARIOS"))
        Assert.Equal("SI", Campo(respuesta, "ADJUNTO"))
    End Sub

    <Fact>
    Public Sub ConsultaDtesEmitidosFiltraPorElRangoDeFechas()
        Me.Emitir(33, "2026-11-30")
        Me.Emitir(33, "2026-12-02")
        ' Folio 5 dated 11-30 falls outside the range and folio 6 dated 12-02 falls inside it.
        ' Both ends of the range are inclusive.
        Dim respuesta = Me.cliente.ConsultaDtesEmitidos("2026-12-01", "2026-12-31", AMBIENTE, Me.token)
        Assert.Single(respuesta.Any)
        Assert.Equal({"6", "2026-12-02"}, {Campo(respuesta, "FOLIO"), Campo(respuesta, "FECHA")})
    End Sub

    <Fact>
    Public Sub ConsultaDtesRecibidosListaLoQueRecibioLaCuenta()
        Me.Emitir(33)
        ' Start and end on the same day still match a DTE of that day. The receiver's token
        ' selects documents by RUTRECEPTOR, not by emitter.
        Dim respuesta = Me.cliente.ConsultaDtesRecibidos("2026-12-01", "2026-12-01", AMBIENTE, Me.TokenDe(RECEPTOR))
        Assert.Single(respuesta.Any)
        Assert.Equal(EMISOR, Campo(respuesta, "RUTEMISOR"))
    End Sub

    <Fact>
    Public Sub ProcesaEventoRecepcionLlegaAlEmisor()
        Dim folio = Me.Emitir(33)
        ' The event is recorded on the emitter's document with the receiver's token. The emitter
        ' then reads it through ConsultaEstadoDte's EVENTO.
        Me.cliente.ProcesaEventoRecepcion(AMBIENTE, "33", folio, EMISOR, "ACD", Me.TokenDe(RECEPTOR))
        Assert.Equal("ACD", Campo(Me.cliente.ConsultaEstadoDte("33", folio, AMBIENTE, Me.token), "EVENTO"))
    End Sub

    <Fact>
    Public Sub ConsultaCasillaRecepcionListaLoQueNoTieneEvento()
        Dim tokenReceptor = Me.TokenDe(RECEPTOR)
        ' Folio 5 gets the event RCD, so only folio 6, which has no event, stays in the receiver's
        ' mailbox.
        Me.cliente.ProcesaEventoRecepcion(AMBIENTE, "33", Me.Emitir(33), EMISOR, "RCD", tokenReceptor)
        Me.Emitir(33)
        Dim respuesta = Me.cliente.ConsultaCasillaRecepcion(AMBIENTE, tokenReceptor)
        Assert.Single(respuesta.Any)
        Assert.Equal("6", Campo(respuesta, "FOLIO"))
    End Sub

    <Fact>
    Public Sub EliminarDteQuitaElDocumentoYSuFolioSigueUsado()
        Dim folio = Me.Emitir(33)
        Assert.Equal("ELIMINADO", Campo(Me.cliente.EliminarDte("33", folio, AMBIENTE, Me.token), "ESTADO"))
        Assert.Throws(Of SoapException)(Function() Me.cliente.ConsultaXml("33", folio, AMBIENTE, Me.token))
        ' The removed document's folio 5 stays taken, so the next assigned folio is 6.
        Assert.Equal("6", Me.Emitir(33))
    End Sub

    <Fact>
    Public Sub AnularGuiaDeDespachoAnulaLaGuia()
        Dim folio = Me.Emitir(52)
        Me.cliente.AnularGuiaDeDespacho(folio, AMBIENTE, Me.token)
        Assert.Equal("ANULADO", Campo(Me.cliente.ConsultaEstadoDte("52", folio, AMBIENTE, Me.token), "ESTADO"))
    End Sub

    <Fact>
    Public Sub GenerarLibroBoletasSumaLasBoletasDelMes()
        Me.Emitir(39, "2026-11-30", 1000)
        Me.Emitir(39, "2026-12-01", 2000)
        ' Folios 1, 2 and 3 are issued. Only 12-01 and 12-31 fall in 2026-12, giving CANTIDAD 2
        ' and MONTOTOTAL 2000 + 3000 = 5000.
        Me.Emitir(39, "2026-12-31", 3000)
        Dim respuesta = Me.cliente.GenerarLibroBoletas("2026-12", AMBIENTE, Me.token)
        Assert.Equal({"2", "5000"}, {Campo(respuesta, "CANTIDAD"), Campo(respuesta, "MONTOTOTAL")})
    End Sub

    <Fact>
    Public Sub ProcesarNuevoRcofResumeLasBoletasDelDia()
        Me.Emitir(39, "2026-12-01", 1000)
        Me.Emitir(39, "2026-12-02", 2000)
        Me.Emitir(39, "2026-12-01", 3000)
        Dim respuesta = Me.cliente.ProcesarNuevoRcof("2026-12-01", Me.token)
        ' On 12-01 only folios 1 (1000) and 3 (3000) were issued, so CANTIDAD is 2, the folios run
        ' 1 to 3 and MONTOTOTAL is 4000. Folio 2 of 12-02 is left out.
        Assert.Equal({"2", "1", "3", "4000", "ENVIADO"}, {"CANTIDAD", "FOLIOINICIAL", "FOLIOFINAL", "MONTOTOTAL", "ESTADO"}.Select(Function(c) Campo(respuesta, c)))
    End Sub

    <Fact>
    Public Sub ConsultaEstadoRcofDaElRcofEnviado()
        Me.Emitir(39, "2026-12-05")
        Me.cliente.ProcesarNuevoRcof("2026-12-05", Me.token)
        Dim respuesta = Me.cliente.ConsultaEstadoRcof("2026-12-05", Me.token)
        Assert.Equal({"1", "ENVIADO"}, {Campo(respuesta, "CANTIDAD"), Campo(respuesta, "ESTADO")})
    End Sub

    <Fact>
    Public Sub UnFaultSaleDeUnaLlamadaBloqueanteComoSoapException()
        Dim ex = Assert.Throws(Of SoapException)(Function() Me.cliente.ObtenerToken(EMISOR, "otra-clave"))
        Assert.Equal("RUT o clave de acceso incorrectos", ex.Message)
    End Sub

    <Fact>
    Public Async Function UnaLlamadaAsyncDaSuResultadoEnCompleted() As Task
        Dim fin As New TaskCompletionSource(Of ValidarTokenExtCompletedEventArgs)()
        ' The TaskCompletionSource turns the Completed event into something the test can await.
        ' The handler must be attached before the Async call starts.
        AddHandler Me.cliente.ValidarTokenExtCompleted, Sub(s, e) fin.SetResult(e)
        Me.cliente.ValidarTokenExtAsync(Me.token)
        Assert.Equal(EMISOR, Campo((Await fin.Task).Result, "RUT"))
    End Function

    <Fact>
    Public Async Function ElResultadoDeUnaLlamadaAsyncFallidaLanzaElFault() As Task
        Dim fin As New TaskCompletionSource(Of ConsultaFoliosCompletedEventArgs)()
        AddHandler Me.cliente.ConsultaFoliosCompleted, Sub(s, e) fin.SetResult(e)
        Me.cliente.ConsultaFoliosAsync("33", AMBIENTE, "token-ajeno")
        Dim args = Await fin.Task
        Assert.IsType(Of SoapException)(args.Error)
        ' Reading Result when Error is set throws a TargetInvocationException that wraps the
        ' fault, as AsyncCompletedEventArgs does.
        Assert.Throws(Of Reflection.TargetInvocationException)(Function() args.Result)
    End Function

    <Fact>
    Public Async Function CancelAsyncCancelaLaLlamadaDeEseEstado() As Task
        ' A loopback port that takes the request and never answers keeps the call pending.
        Dim mudo As New TcpListener(IPAddress.Loopback, 0)
        mudo.Start()
        Me.cliente.Url = "http://localhost:" & CType(mudo.LocalEndpoint, IPEndPoint).Port & "/ws/WebService.php"
        Dim fin As New TaskCompletionSource(Of ObtenerTokenCompletedEventArgs)()
        AddHandler Me.cliente.ObtenerTokenCompleted, Sub(s, e) fin.SetResult(e)
        Dim estado As New Object()
        Me.cliente.ObtenerTokenAsync(EMISOR, "clave-emisor", estado)
        ' CancelAsync finds the pending call by the same userState object that was passed to
        ' ObtenerTokenAsync.
        Me.cliente.CancelAsync(estado)
        Dim args = Await fin.Task
        ' The port is kept open until the cancelled call has completed, so the call stays pending
        ' until the cancel, not until a refused connection.
        mudo.Stop()
        Assert.True(args.Cancelled)
        Assert.Same(estado, args.UserState)
        ' Reading Result on a cancelled call throws InvalidOperationException, as
        ' AsyncCompletedEventArgs does.
        Assert.Throws(Of InvalidOperationException)(Function() args.Result)
    End Function
End Class
