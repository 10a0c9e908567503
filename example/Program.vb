''' <summary>
''' Issues one DTE through the library: a token, the folio file, the document with a folio
''' assigned by the service, its state and its PDF. The service address comes from App.config.
''' </summary>
Module Program

    ''' <summary>The environment the calls are made in.</summary>
    Private Const AMBIENTE As String = "CERTIFICACION"

    Function Main(ByVal args As String()) As Integer
        If args.Length <> 4 Then
            Console.Error.WriteLine("Uso: mono Ejemplo.exe RUT CLAVE CAF.xml DTE.xml")
            Return 2
        End If
        Dim cliente As New APIFACTURAELECTRONICACHILE()
        Try
            Dim token = cliente.ObtenerToken(args(0), args(1)).Any(0)("TOKEN").InnerText
            cliente.CargaFolio(File.ReadAllText(args(2)), AMBIENTE, token)
            Dim emitido = cliente.ProcesaDte(File.ReadAllText(args(3)), "", "1", "", AMBIENTE, token).Any(0)
            Dim tipo = emitido("TIPODTE").InnerText, folio = emitido("FOLIO").InnerText
            Console.WriteLine("Folio: " & folio)
            Console.WriteLine("Estado: " & cliente.ConsultaEstadoDte(tipo, folio, AMBIENTE, token).Any(0)("ESTADO").InnerText)
            Dim pdf = Path.Combine(Path.GetDirectoryName(Path.GetFullPath(args(3))), String.Format("DTE-{0}-{1}.pdf", tipo, folio))
            File.WriteAllBytes(pdf, Convert.FromBase64String(cliente.ConsultaPdf(tipo, folio, AMBIENTE, token).Any(0)("PDF").InnerText))
            Console.WriteLine("PDF: " & pdf)
            Return 0
        Catch ex As SoapException
            Console.Error.WriteLine("El servicio respondió: " & ex.Message)
            Return 1
        End Try
    End Function
End Module
