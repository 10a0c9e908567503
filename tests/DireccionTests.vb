''' <summary>
''' The client's address and credential rules, which need no service.
''' </summary>
Public Class DireccionTests

    <Fact>
    Public Sub UnClienteNuevoTomaLaDireccionRemotaDeLaConfiguracionYNoEnciendeLasCredenciales()
        Dim cliente As New APIFACTURAELECTRONICACHILE()
        Assert.Equal("http://www.evreria.cl/ws/WebService.php", cliente.Url)
        Assert.False(cliente.UseDefaultCredentials)
        ' Pointing the client at a loopback address must still leave default credentials off, just
        ' as a new client has them.
        cliente.Url = "http://localhost:8080/ws/WebService.php"
        Assert.False(cliente.UseDefaultCredentials)
    End Sub

    <Fact>
    Public Sub LasCredencialesQueElijeQuienLlamaSobrevivenAlCambioDeDireccion()
        Dim cliente As New APIFACTURAELECTRONICACHILE()
        cliente.Url = "http://localhost:8080/ws/WebService.php"
        ' Default credentials are switched on by the caller here, between two address changes, and
        ' the second change must keep them on.
        cliente.UseDefaultCredentials = True
        cliente.Url = "http://otro.ejemplo/ws/WebService.php"
        Assert.True(cliente.UseDefaultCredentials)
    End Sub

    <Fact>
    Public Sub UnaDireccionMalFormadaLanzaUriFormatException()
        Dim cliente As New APIFACTURAELECTRONICACHILE()
        ' The bad address fails as soon as Url is set, not at a later call.
        Assert.Throws(Of UriFormatException)(Sub() cliente.Url = "no es una direccion")
    End Sub
End Class
