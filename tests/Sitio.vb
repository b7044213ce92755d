''' <summary>
''' Serves a fresh copy of src/ (no database, no photos) through the real host, nginx-light in
''' front of fastcgi-mono-server4 started by site.sh, for the whole test run.
''' </summary>
Public Class Sitio
    Implements IDisposable

    ''' <summary>
    ''' This is the nearest folder above the test binaries that contains site.sh, and it is the
    ''' working directory for the server command.
    ''' </summary>
    Public ReadOnly Raiz As String
    Private ReadOnly servidor As Process
    Private ReadOnly puerto As Integer
    ''' <summary>
    ''' A new folder for each run, so that runs never share a database or photos.
    ''' </summary>
    Private ReadOnly copia As String = IO.Path.Combine(IO.Path.GetTempPath(), "sitio-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Raiz = AppDomain.CurrentDomain.BaseDirectory
        ' BaseDirectory ends in "/", and GetDirectoryName on such a path only drops the slash.
        ' Trimming first makes each pass go up one folder.
        Do Until IO.File.Exists(IO.Path.Combine(Raiz, "site.sh"))
            Raiz = IO.Path.GetDirectoryName(Raiz.TrimEnd("/"c))
        Loop
        ' Port 0 lets the system pick a free port. The listener is stopped right away so the
        ' server can bind that port.
        Dim escucha = New Sockets.TcpListener(IPAddress.Loopback, 0)
        escucha.Start()
        puerto = CType(escucha.LocalEndpoint, IPEndPoint).Port
        escucha.Stop()
        ' The copy loses its databases and its photo and document folders, so the site starts
        ' empty. exec makes the started process become the server, which is the pid Dispose
        ' signals.
        servidor = Process.Start(New ProcessStartInfo("bash", "-c ""mkdir " & copia & " && cp -r src/. " & copia &
            " && rm -rf " & copia & "/App_Data/*.db " & copia & "/App_Data/fotos " & copia & "/privado/documentos " & copia & "/privado/fotos" &
            " && exec bash site.sh serve " & copia & " " & puerto & """") With {
                .WorkingDirectory = Raiz, .UseShellExecute = False, .RedirectStandardOutput = True})
        ' Polls the page once a second. The When filter lets the 120th failure propagate, so a
        ' site that never comes up fails the fixture.
        For intento = 1 To 120
            Try
                Obtener("/privado/paciente.aspx")
                Exit For
            Catch ex As WebException When intento < 120
                Threading.Thread.Sleep(1000)
            End Try
        Next
    End Sub

    Public Function Url(ByVal ruta As String) As String
        Return "http://127.0.0.1:" & puerto & ruta
    End Function

    Public Function Obtener(ByVal ruta As String) As String
        Using cliente As New WebClient()
            cliente.Encoding = Text.Encoding.UTF8
            Return cliente.DownloadString(Url(ruta))
        End Using
    End Function

    ''' <summary>POSTs a JSON body as the page's script does and gives back the answer's "d".</summary>
    Public Function Llamar(ByVal ruta As String, ByVal cuerpo As String, Optional ByVal cliente As WebClient = Nothing) As Object
        ' A client is disposed only if it was created here. A caller's client keeps its cookies,
        ' but its Content-Type header is overwritten.
        Dim propio = cliente Is Nothing
        If propio Then cliente = New WebClient()
        Try
            cliente.Encoding = Text.Encoding.UTF8
            cliente.Headers(HttpRequestHeader.ContentType) = "application/json; charset=utf-8"
            Dim respuesta = cliente.UploadString(Url(ruta), cuerpo)
            ' The services wrap their result in a "d" property, and only that is returned.
            Return New Web.Script.Serialization.JavaScriptSerializer().DeserializeObject(respuesta)("d")
        Finally
            If propio Then cliente.Dispose()
        End Try
    End Function

    ''' <summary>Headless Chromium through ChromeDriver, to drive the page's own script.</summary>
    Public Function Navegador() As Chrome.ChromeDriver
        Dim opciones As New Chrome.ChromeOptions() With {.BinaryLocation = "/usr/bin/chromium"}
        opciones.AddArguments("--headless", "--no-sandbox", "--disable-gpu", "--disable-background-networking", "--disable-component-update", "--disable-sync")
        Dim driver As New Chrome.ChromeDriver(Chrome.ChromeDriverService.CreateDefaultService("/usr/bin", "chromedriver"), opciones)
        ' FindElement keeps retrying for 15 seconds, so the tests' bare FindElement calls work as
        ' waits for text to appear.
        driver.Manage().Timeouts().ImplicitWait = TimeSpan.FromSeconds(15)
        Return driver
    End Function

    ''' <summary>Runs accion while a service's file is missing from the served copy, so that its calls fail on the server.</summary>
    Public Sub SinServicio(ByVal servicio As String, ByVal accion As Action)
        Dim ruta = IO.Path.Combine(copia, servicio)
        ' The service file gets a ".fuera" suffix, and Finally restores it even when accion
        ' throws, so later tests find the service.
        IO.File.Move(ruta, ruta & ".fuera")
        Try
            accion()
        Finally
            IO.File.Move(ruta & ".fuera", ruta)
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Sends TERM to the server, waits up to 20 seconds for it to exit, and then deletes the
        ' served copy.
        Process.Start("kill", "-TERM " & servidor.Id).WaitForExit()
        servidor.WaitForExit(20000)
        IO.Directory.Delete(copia, True)
    End Sub

End Class

<CollectionDefinition("Sitio")>
Public Class ColeccionSitio
    Implements ICollectionFixture(Of Sitio)
End Class
