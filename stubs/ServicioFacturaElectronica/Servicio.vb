' Stand-in for the electronic invoicing web service that APIFACTURAELECTRONICACHILE calls, which
' can't be had here. It serves the client's SOAP operations on loopback, keeps its state in
' memory while it runs and computes every answer from what it was sent. Rendering and mail are
' not rebuilt: a PDF is one plain page that lists the document's data, and a mail is written to
' the console.

''' <summary>
''' Serves http://localhost:PUERTO/ws/WebService.php for the accounts it was given. Documents,
''' folios and events are kept apart per AMBIENTE and per account. Every failure is answered
''' as a SOAP 1.1 Fault whose faultstring says why.
''' </summary>
Public Class Servicio

    Private Const NS As String = "http://www.evreria.cl"

    Private Const SOAP As String = "http://schemas.xmlsoap.org/soap/envelope/"

    Private Shared ReadOnly EVENTOS() As String = {"ACD", "RCD", "ERM", "RFP", "RFT"}

    ''' <summary>A client that leaves before its answer is written does not stop the service.</summary>
    Private ReadOnly listener As New HttpListener() With {.IgnoreWriteExceptions = True}

    Private ReadOnly claves As New Dictionary(Of String, String)()

    ''' <summary>Each token issued, with the RUT of its account.</summary>
    Private ReadOnly tokens As New Dictionary(Of String, String)()

    Private ReadOnly rangos As New List(Of Rango)()

    ''' <summary>Folios taken, as Clave(AMBIENTE, RUT, TIPODTE, FOLIO); a removed document's stays.</summary>
    Private ReadOnly usados As New HashSet(Of String)()

    Private ReadOnly documentos As New List(Of Documento)()

    ''' <summary>The RCOF sent for each account and day.</summary>
    Private ReadOnly rcofs As New Dictionary(Of String, XElement)()

    Public ReadOnly Property Url As String

    ''' <summary>
    ''' Each account is given as "RUT:CLAVE".
    ''' </summary>
    Public Sub New(ByVal puerto As Integer, ByVal cuentas As IEnumerable(Of String))
        For Each cuenta In cuentas
            Dim partes = cuenta.Split(New Char() {":"c}, 2)
            Me.claves(partes(0)) = partes(1)
        Next
        Me.Url = String.Format("http://localhost:{0}/ws/WebService.php", puerto)
        Me.listener.Prefixes.Add(Me.Url & "/")
    End Sub

    Public Sub Iniciar()
        Me.listener.Start()
        Dim hilo As New Threading.Thread(AddressOf Me.Atender) With {.IsBackground = True}
        hilo.Start()
    End Sub

    Public Sub Detener()
        Me.listener.Close()
    End Sub

    Private Sub Atender()
        Do
            Dim contexto As HttpListenerContext
            Try
                contexto = Me.listener.GetContext()
            Catch ex As Exception
                ' The listener was closed.
                Return
            End Try
            Me.Responder(contexto)
        Loop
    End Sub

    ''' <summary>
    ''' The Body's first element names the operation and holds each parameter as an unqualified
    ''' child. The answer is OPERACIONResponse with one unqualified return element of items.
    ''' </summary>
    Private Sub Responder(ByVal contexto As HttpListenerContext)
        Dim respuesta As XElement
        Try
            Dim operacion = XDocument.Load(contexto.Request.InputStream).Root.Element(XName.Get("Body", SOAP)).Elements().First()
            If operacion.Name.NamespaceName <> NS Then Throw New Exception("Operación desconocida: " & operacion.Name.ToString())
            SyncLock Me
                respuesta = New XElement(XName.Get(operacion.Name.LocalName & "Response", NS), New XElement("return", Me.Ejecutar(operacion).ToList()))
            End SyncLock
        Catch ex As Exception
            contexto.Response.StatusCode = 500
            respuesta = New XElement(XName.Get("Fault", SOAP), New XElement("faultcode", "soap:Server"), New XElement("faultstring", ex.Message), New XElement("detail"))
        End Try
        Dim sobre As New XElement(XName.Get("Envelope", SOAP), New XAttribute(XNamespace.Xmlns + "soap", SOAP), New XElement(XName.Get("Body", SOAP), respuesta))
        Dim bytes = New UTF8Encoding(False).GetBytes(sobre.ToString(SaveOptions.DisableFormatting))
        contexto.Response.ContentType = "text/xml; charset=utf-8"
        contexto.Response.ContentLength64 = bytes.Length
        contexto.Response.OutputStream.Write(bytes, 0, bytes.Length)
        contexto.Response.Close()
    End Sub

    Private Function Ejecutar(ByVal operacion As XElement) As IEnumerable(Of XElement)
        Dim p = Function(nombre As String) As String
                    Dim parametro = operacion.Element(nombre)
                    If parametro Is Nothing Then Throw New Exception("Falta el parámetro " & nombre)
                    Return parametro.Value
                End Function
        Select Case operacion.Name.LocalName
            Case "ObtenerToken"
                Dim clave As String = Nothing
                If Not Me.claves.TryGetValue(p("RUTACCESOAPI"), clave) OrElse clave <> p("PASSWORDACCESOAPI") Then Throw New Exception("RUT o clave de acceso incorrectos")
                Dim token = Guid.NewGuid().ToString("N")
                Me.tokens(token) = p("RUTACCESOAPI")
                Return {Item("TOKEN", token)}
            Case "ValidarTokenExt"
                Dim rut As String = Nothing
                If Me.tokens.TryGetValue(p("TOKEN"), rut) Then Return {Item("ESTADO", "VALIDO", "RUT", rut)}
                Return {Item("ESTADO", "INVALIDO")}
        End Select
        Dim cuenta As String = Nothing
        If Not Me.tokens.TryGetValue(p("TOKEN"), cuenta) Then Throw New Exception("Token inválido")
        Select Case operacion.Name.LocalName
            Case "CargaFolio"
                Dim da = Elemento(XElement.Parse(p("STRINGCAF")), "DA")
                Dim rng = Elemento(da, "RNG")
                Dim rango As New Rango With {.Ambiente = p("AMBIENTE"), .Rut = Campo(da, "RE"), .Tipo = Integer.Parse(Campo(da, "TD")), .Desde = Integer.Parse(Campo(rng, "D")), .Hasta = Integer.Parse(Campo(rng, "H"))}
                If rango.Rut <> cuenta Then Throw New Exception("El CAF es de " & rango.Rut & ", no de " & cuenta)
                ' A CAF loaded again is already kept.
                If Not Me.RangosDe(rango.Ambiente, rango.Rut, rango.Tipo).Any(Function(r) r.Desde = rango.Desde) Then Me.rangos.Add(rango)
                Return {Item("TIPODTE", rango.Tipo, "DESDE", rango.Desde, "HASTA", rango.Hasta)}
            Case "ConsultaFolios"
                Return From r In Me.RangosDe(p("AMBIENTE"), cuenta, Integer.Parse(p("TIPODTE")))
                       Select Item("DESDE", r.Desde, "HASTA", r.Hasta, "DISPONIBLES", Me.Libres(r).Count())
            Case "ProcesaDte"
                Return {Me.Emitir(cuenta, p("STRINGXML"), p("STRINGXMLADICIONAL"), p("ASIGNAFOLIO"), p("TIPOIMPRESO"), p("AMBIENTE"))}
            Case "ConsultaXml"
                Return {Item("XML", Me.Buscar(p("AMBIENTE"), cuenta, p("TIPODTE"), p("FOLIODTE")).Xml)}
            Case "ConsultaEstadoDte"
                Dim doc = Me.Buscar(p("AMBIENTE"), cuenta, p("TIPODTE"), p("FOLIODTE"))
                Return {Item("ESTADO", doc.Estado, "EVENTO", doc.Evento)}
            Case "ConsultaPdf"
                Return {Item("PDF", Pdf(Me.Buscar(p("AMBIENTE"), cuenta, p("TIPODTE"), p("FOLIODTE"))))}
            Case "ConsultaPdfRecepcion"
                Return {Item("PDF", Pdf(Me.Buscar(p("AMBIENTE"), p("RUTEMISOR"), p("TIPODTE"), p("FOLIODTE"), cuenta)))}
            Case "ConsultaPdfBoleta"
                Dim doc = Me.Buscar(p("AMBIENTE"), p("RUTEMISOR"), p("TIPODTE"), p("FOLIODTE"))
                If doc.Fecha <> Fecha(p("FECHADTE")) OrElse doc.Monto <> Long.Parse(p("MONTODTE")) Then Throw New Exception("La fecha o el monto no corresponden a la boleta")
                Return {Item("PDF", Pdf(doc))}
            Case "NotificaDte"
                Dim doc = Me.Buscar(Nothing, cuenta, p("TIPODTE"), p("FOLIODTE"))
                Dim destinatarios = String.Join(",", {doc.Correo, p("EMAILCC")}.Where(Function(correo) correo <> ""))
                If destinatarios = "" Then Throw New Exception("El DTE no tiene a quién notificar")
                Dim adjunto = If(p("ADJUNTARPDF") = "1", "SI", "NO")
                Console.WriteLine("Correo a {0}: DTE tipo {1} folio {2} de {3}; PDF adjunto: {4}", destinatarios, doc.Tipo, doc.Folio, doc.Emisor, adjunto)
                Return {Item("DESTINATARIOS", destinatarios, "ADJUNTO", adjunto)}
            Case "ConsultaDtesEmitidos", "ConsultaDtesRecibidos"
                Dim ambiente = p("AMBIENTE"), desde = Fecha(p("FECHAINICIO")), hasta = Fecha(p("FECHATERMINO"))
                Dim emitidos = operacion.Name.LocalName = "ConsultaDtesEmitidos"
                Return From d In Me.documentos
                       Where d.Ambiente = ambiente AndAlso If(emitidos, d.Emisor, d.Receptor) = cuenta AndAlso d.Fecha >= desde AndAlso d.Fecha <= hasta
                       Select d.Campos()
            Case "ConsultaCasillaRecepcion"
                Dim ambiente = p("AMBIENTE")
                Return From d In Me.documentos Where d.Ambiente = ambiente AndAlso d.Receptor = cuenta AndAlso d.Evento = "" Select d.Campos()
            Case "ProcesaEventoRecepcion"
                Dim estado = p("ESTADO")
                If Not EVENTOS.Contains(estado) Then Throw New Exception("Evento desconocido: " & estado)
                Dim doc = Me.Buscar(p("AMBIENTE"), p("RUTEMISOR"), p("TIPODTE"), p("FOLIODTE"), cuenta)
                doc.Evento = estado
                Return {Item("TIPODTE", doc.Tipo, "FOLIO", doc.Folio, "EVENTO", doc.Evento)}
            Case "EliminarDte"
                Dim doc = Me.Buscar(p("AMBIENTE"), cuenta, p("TIPODTE"), p("FOLIODTE"))
                Me.documentos.Remove(doc)
                Return {Item("TIPODTE", doc.Tipo, "FOLIO", doc.Folio, "ESTADO", "ELIMINADO")}
            Case "AnularGuiaDeDespacho"
                Dim doc = Me.Buscar(p("AMBIENTE"), cuenta, "52", p("FOLIODTE"))
                doc.Estado = "ANULADO"
                Return {Item("TIPODTE", doc.Tipo, "FOLIO", doc.Folio, "ESTADO", doc.Estado)}
            Case "GenerarLibroBoletas"
                Dim ambiente = p("AMBIENTE"), periodo = Date.ParseExact(p("PERIODO"), "yyyy-MM", CultureInfo.InvariantCulture)
                Dim boletas = Me.Boletas(cuenta).Where(Function(d) d.Ambiente = ambiente AndAlso d.Fecha.Year = periodo.Year AndAlso d.Fecha.Month = periodo.Month).ToList()
                Return {Item("PERIODO", periodo.ToString("yyyy-MM"), "CANTIDAD", boletas.Count, "MONTOTOTAL", boletas.Sum(Function(d) d.Monto))}
            Case "ProcesarNuevoRcof"
                Dim dia = Fecha(p("FECHA"))
                Dim folios = Me.Boletas(cuenta).Where(Function(d) d.Fecha = dia).ToList()
                Dim rcof = Item("FECHA", dia.ToString("yyyy-MM-dd"), "CANTIDAD", folios.Count, "FOLIOINICIAL", folios.Select(Function(d) d.Folio).DefaultIfEmpty().Min(), "FOLIOFINAL", folios.Select(Function(d) d.Folio).DefaultIfEmpty().Max(), "MONTOTOTAL", folios.Sum(Function(d) d.Monto), "ESTADO", "ENVIADO")
                Me.rcofs(cuenta & "|" & dia.ToString("yyyy-MM-dd")) = rcof
                Return {New XElement(rcof)}
            Case "ConsultaEstadoRcof"
                Dim rcof As XElement = Nothing
                If Not Me.rcofs.TryGetValue(cuenta & "|" & Fecha(p("FECHA")).ToString("yyyy-MM-dd"), rcof) Then Throw New Exception("No se ha enviado un RCOF para " & p("FECHA"))
                Return {New XElement(rcof)}
        End Select
        Throw New Exception("Operación desconocida: " & operacion.Name.LocalName)
    End Function

    ''' <summary>
    ''' Issues a DTE of the account. With ASIGNAFOLIO "1" it takes the lowest unused folio of a
    ''' kept range and writes it into the XML; otherwise the XML's folio must be such a one.
    ''' </summary>
    Private Function Emitir(ByVal cuenta As String, ByVal stringXml As String, ByVal adicional As String, ByVal asignaFolio As String, ByVal tipoImpreso As String, ByVal ambiente As String) As XElement
        Dim xml = XElement.Parse(stringXml)
        Dim doc As New Documento With {.Ambiente = ambiente, .Emisor = Campo(xml, "RUTEmisor"), .Receptor = Campo(xml, "RUTRecep"), .Tipo = Integer.Parse(Campo(xml, "TipoDTE")),
            .Fecha = Fecha(Campo(xml, "FchEmis")), .Monto = Long.Parse(Campo(xml, "MntTotal")), .Correo = Elemento(xml, "CorreoRecep", False)?.Value, .TipoImpreso = tipoImpreso,
            .Adicional = If(adicional = "", "", XElement.Parse(adicional).Value)}
        If doc.Emisor <> cuenta Then Throw New Exception("El emisor " & doc.Emisor & " no es la cuenta " & cuenta)
        Dim disponibles = Me.RangosDe(ambiente, cuenta, doc.Tipo).SelectMany(AddressOf Me.Libres)
        If asignaFolio = "1" Then
            If Not disponibles.Any() Then Throw New Exception("No quedan folios del tipo " & doc.Tipo)
            doc.Folio = disponibles.Min()
            Elemento(xml, "Folio").Value = doc.Folio.ToString()
        Else
            doc.Folio = Integer.Parse(Campo(xml, "Folio"))
            If Not disponibles.Contains(doc.Folio) Then Throw New Exception("El folio " & doc.Folio & " no está autorizado o ya fue usado")
        End If
        doc.Xml = xml.ToString()
        Me.usados.Add(Clave(ambiente, cuenta, doc.Tipo, doc.Folio))
        Me.documentos.Add(doc)
        Return Item("TIPODTE", doc.Tipo, "FOLIO", doc.Folio, "ESTADO", doc.Estado)
    End Function

    Private Function RangosDe(ByVal ambiente As String, ByVal rut As String, ByVal tipo As Integer) As IEnumerable(Of Rango)
        Return Me.rangos.Where(Function(r) r.Ambiente = ambiente AndAlso r.Rut = rut AndAlso r.Tipo = tipo)
    End Function

    Private Function Libres(ByVal r As Rango) As IEnumerable(Of Integer)
        Return Enumerable.Range(r.Desde, r.Hasta - r.Desde + 1).Where(Function(f) Not Me.usados.Contains(Clave(r.Ambiente, r.Rut, r.Tipo, f)))
    End Function

    Private Function Boletas(ByVal rut As String) As IEnumerable(Of Documento)
        Return Me.documentos.Where(Function(d) d.Emisor = rut AndAlso (d.Tipo = 39 OrElse d.Tipo = 41))
    End Function

    ''' <summary>
    ''' The document that emisor issued, in any AMBIENTE when ambiente is Nothing, and only one
    ''' issued to receptor when that is given.
    ''' </summary>
    Private Function Buscar(ByVal ambiente As String, ByVal emisor As String, ByVal tipo As String, ByVal folio As String, Optional ByVal receptor As String = Nothing) As Documento
        Dim t = Integer.Parse(tipo), f = Integer.Parse(folio)
        Dim doc = Me.documentos.LastOrDefault(Function(d) (ambiente Is Nothing OrElse d.Ambiente = ambiente) AndAlso d.Emisor = emisor AndAlso d.Tipo = t AndAlso d.Folio = f AndAlso (receptor Is Nothing OrElse d.Receptor = receptor))
        If doc Is Nothing Then Throw New Exception(String.Format("No existe el DTE tipo {0} folio {1} de {2}", tipo, folio, emisor))
        Return doc
    End Function

    Private Shared Function Clave(ByVal ambiente As String, ByVal rut As String, ByVal tipo As Integer, ByVal folio As Integer) As String
        Return String.Join("|", ambiente, rut, tipo, folio)
    End Function

    Private Shared Function Fecha(ByVal texto As String) As Date
        Return Date.ParseExact(texto, "yyyy-MM-dd", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' The first element of that local name below x, in any namespace.
    ''' </summary>
    Private Shared Function Elemento(ByVal x As XElement, ByVal nombre As String, Optional ByVal obligatorio As Boolean = True) As XElement
        Dim encontrado = x.Descendants().FirstOrDefault(Function(e) e.Name.LocalName = nombre)
        If encontrado Is Nothing AndAlso obligatorio Then Throw New Exception("Falta " & nombre & " en el XML")
        Return encontrado
    End Function

    Private Shared Function Campo(ByVal x As XElement, ByVal nombre As String) As String
        Return Elemento(x, nombre).Value
    End Function

    ''' <summary>
    ''' An item of the answer, from pairs of field name and value.
    ''' </summary>
    Private Shared Function Item(ByVal ParamArray campos() As Object) As XElement
        Dim resultado As New XElement("item")
        For i = 0 To campos.Length - 1 Step 2
            resultado.Add(New XElement(CStr(campos(i)), campos(i + 1)))
        Next
        Return resultado
    End Function

    ''' <summary>
    ''' Base64 of a plain one-page PDF that lists the document's data, its TIPOIMPRESO and the
    ''' text of its STRINGXMLADICIONAL.
    ''' </summary>
    Private Shared Function Pdf(ByVal doc As Documento) As String
        Dim lineas = {String.Format("DTE tipo {0} folio {1}", doc.Tipo, doc.Folio), "Emisor: " & doc.Emisor, "Receptor: " & doc.Receptor,
            "Fecha de emision: " & doc.Fecha.ToString("yyyy-MM-dd"), "Monto total: " & doc.Monto, "Estado: " & doc.Estado, "Tipo de impreso: " & doc.TipoImpreso, doc.Adicional}
        Dim texto = "BT /F1 11 Tf 56 780 Td 16 TL " & String.Concat(lineas.Select(Function(l) "(" & l.Replace("\", "\\").Replace("(", "\(").Replace(")", "\)") & ") Tj T* ")) & "ET"
        Dim objetos = {"<< /Type /Catalog /Pages 2 0 R >>", "<< /Type /Pages /Kids [3 0 R] /Count 1 >>",
            "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Resources << /Font << /F1 4 0 R >> >> /Contents 5 0 R >>",
            "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>",
            "<< /Length " & texto.Length & " >>" & vbLf & "stream" & vbLf & texto & vbLf & "endstream"}
        ' One byte a character in Latin-1, so the builder's length is the byte offset.
        Dim archivo As New StringBuilder("%PDF-1.4" & vbLf)
        Dim posiciones As New List(Of Integer)()
        For i = 0 To objetos.Length - 1
            posiciones.Add(archivo.Length)
            archivo.Append(i + 1).Append(" 0 obj" & vbLf).Append(objetos(i)).Append(vbLf & "endobj" & vbLf)
        Next
        Dim inicioXref = archivo.Length
        archivo.Append("xref" & vbLf & "0 " & objetos.Length + 1 & vbLf & "0000000000 65535 f " & vbLf)
        For Each posicion In posiciones
            archivo.Append(posicion.ToString("D10") & " 00000 n " & vbLf)
        Next
        archivo.Append("trailer" & vbLf & "<< /Size " & objetos.Length + 1 & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & inicioXref & vbLf & "%%EOF" & vbLf)
        Return Convert.ToBase64String(Encoding.GetEncoding("ISO-8859-1").GetBytes(archivo.ToString()))
    End Function

    Private Class Rango
        Public Ambiente, Rut As String
        Public Tipo, Desde, Hasta As Integer
    End Class

    Private Class Documento
        Public Ambiente, Emisor, Receptor, Correo, Xml, Adicional, TipoImpreso As String
        Public Tipo, Folio As Integer
        Public Fecha As Date
        Public Monto As Long
        Public Estado As String = "EMITIDO"
        Public Evento As String = ""

        Public Function Campos() As XElement
            Return Item("TIPODTE", Me.Tipo, "FOLIO", Me.Folio, "FECHA", Me.Fecha.ToString("yyyy-MM-dd"), "RUTEMISOR", Me.Emisor, "RUTRECEPTOR", Me.Receptor, "MONTO", Me.Monto, "ESTADO", Me.Estado, "EVENTO", Me.Evento)
        End Function
    End Class
End Class
