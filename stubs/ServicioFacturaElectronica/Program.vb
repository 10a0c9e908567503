' Stand-in for the electronic invoicing web service: starts it from the command line.
Module Program

    Sub Main(ByVal args As String())
        If args.Length < 2 Then
            Console.Error.WriteLine("Uso: mono ServicioFacturaElectronica.exe PUERTO RUT:CLAVE [RUT:CLAVE ...]")
            Environment.Exit(2)
        End If
        Dim servicio As New Servicio(Integer.Parse(args(0)), args.Skip(1))
        servicio.Iniciar()
        Console.WriteLine("Servicio de facturación electrónica (sustituto) en " & servicio.Url)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module
