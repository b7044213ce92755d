''' <summary>Consultations through WSConsultamedica as the site serves it.</summary>
<Collection("Sitio")>
Public Class ConsultaTests
    ''' <summary>
    ''' Every test class in the "Sitio" collection shares one running site and one database. Each
    ''' test therefore makes its own patient under a distinct name and never counts on the data
    ''' starting empty.
    ''' </summary>
    Private ReadOnly sitio As Sitio

    Public Sub New(ByVal sitio As Sitio)
        Me.sitio = sitio
    End Sub

    ''' <summary>
    ''' Only the web method name is passed in, and the consultation service path is put in front of
    ''' it. The result is the deserialized "d" of the answer.
    ''' </summary>
    Private Function Llamar(ByVal metodo As String, ByVal cuerpo As String) As Object
        Return sitio.Llamar("/WSConsultamedica.asmx/" & metodo, cuerpo)
    End Function

    ''' <summary>
    ''' Registers a patient, then books an appointment with doctor 1. The appointment is what puts
    ''' the patient on the waiting list EnEspera reads, and Recetar_SinCita shows that a
    ''' prescription is refused without one. The answer to the booking is not checked.
    ''' </summary>
    Private Function PacienteConCita(ByVal nombre As String) As Integer
        Dim id As Integer = PacienteTests.Guardar(sitio, nombre, "Consulta")("idpaciente")
        sitio.Llamar("/WSPaciente.asmx/PacienteGuardarCita", "{idpaciente: """ & id & """,iddoctor: ""1""}")
        Return id
    End Function

    ''' <summary>
    ''' Sends symptom 1, two medicines and one treatment by name, with next visit 20270116, which
    ''' the issued document shows as 16/01/2027. On success it returns a path under /privado/, and
    ''' on refusal a text starting "ERROR".
    ''' </summary>
    Private Function Recetar(ByVal idpaciente As Integer, Optional ByVal tratamiento As String = "Reposo en cama") As String
        Return Llamar("RecetaGuardarCompleta", "{'arregloSintoma':[{""observaciones"":""desde ayer"",""idsintoma"":""1""}]," &
            "'arregloMedicina':[{""observaciones"":""cada 8 horas"",""idmedicina"":""Amoxicilina 500 mg""},{""observaciones"":"""",""idmedicina"":""Ibuprofeno 400 mg""}]," &
            "'arregloTratamiento':[{""observaciones"":"""",""idtratamiento"":""" & tratamiento & """}],'usuario':1,'idpaciente':" & idpaciente & ",'Varproximaconsulta':20270116}")
    End Function

    ''' <summary>
    ''' An empty cadenabusqueda lists every patient waiting for user "doctor", not only those
    ''' matching some text.
    ''' </summary>
    Private Function EnEspera() As List(Of Integer)
        Return CType(Llamar("ConsultaCreaPacientesTodos", "{cadenabusqueda:"""",usuario: ""doctor""}"), Object()).Select(Function(p) CInt(p("idpaciente"))).ToList()
    End Function

    ''' <summary>
    ''' Uses opcion 2, whose rows carry "existencia". Single throws unless exactly one row matches,
    ''' so the fragment must name one medicine only.
    ''' </summary>
    Private Function Existencia(ByVal medicina As String) As Integer
        Return CType(Llamar("ConsultaTratamiento", "{ 'busqueda': '" & medicina & "','opcion': 2 }"), Object()).Single()("existencia")
    End Function

    ''' <summary>The stock of the two medicines that Recetar prescribes.</summary>
    Private Function Existencias() As Integer()
        ' Index 0 is amoxicillin and index 1 is ibuprofen, in the same order as txtcantidad2 and
        ' txtcantidad3 in the browser test.
        Return {Existencia("Amoxicilina"), Existencia("Ibuprofeno")}
    End Function

    ''' <summary>
    ''' Finds the patient's pending prescription in the dispensing queue. Its idconsulta is what
    ''' PacienteReceta and ConfirmarReceta take as idreceta. Single fails if the patient has none
    ''' pending or more than one.
    ''' </summary>
    Private Function Receta(ByVal idpaciente As Integer) As Integer
        Return CType(Llamar("DespacharRecetas", "{}"), Object()).Single(Function(r) r("idpaciente") = idpaciente)("idconsulta")
    End Function

    ''' <summary>
    ''' The amoxicillin amount is text so that callers can send any quantity, including more than
    ''' stock. Ibuprofen is always 1, and numeromedicamentos 2 matches the two entries. '20270120'
    ''' appears in the document as 20/01/2027.
    ''' </summary>
    Private Function Despachar(ByVal idpaciente As Integer, ByVal idreceta As Integer, ByVal amoxicilina As String) As String
        Return Llamar("ConfirmarReceta", "{'arregloMedicina':[{""idmedicina"":""Amoxicilina 500 mg"",""cantidad"":""" & amoxicilina & """}," &
            "{""idmedicina"":""Ibuprofeno 400 mg"",""cantidad"":""1""}],'idpaciente':" & idpaciente & ",'idreceta':" & idreceta &
            ",'numeromedicamentos':2,'Varproximaconsulta':'20270120'}")
    End Function

    <Fact>
    Public Sub Recetar_GuardaLaRecetaYElPacienteSaleDeLaEspera()
        ' The search fragments must each resolve to exactly one row, since Recetar relies on
        ' symptom 1 and the treatment "Reposo en cama".
        Assert.Equal("Fiebre", CType(Llamar("ConsultaSintoma", "{ 'busqueda': 'fieb'}"), Object()).Single()("nombre"))
        Assert.Equal("Reposo en cama", CType(Llamar("ConsultaTratamiento", "{ 'busqueda': 'reposo','opcion': 1 }"), Object()).Single()("idtratamiento"))
        Dim id = PacienteConCita("Recetada")
        Assert.Contains(id, EnEspera())
        Dim url = Recetar(id)
        Dim documento = sitio.Obtener("/privado/" & url)
        For Each texto In {"Recetada Consulta", "Fiebre", "desde ayer", "Reposo en cama", "Amoxicilina 500 mg", "cada 8 horas", "16/01/2027"}
            Assert.Contains(texto, documento)
        Next
        Assert.DoesNotContain(id, EnEspera())
        Dim ultimos = sitio.Llamar("/WSPaciente.asmx/mostrarUltimosDatosActualizados", "{}")
        ' The "latest updated data" answer must point at this patient and at the prescription the
        ' dispensing queue lists for them.
        Assert.Equal({id, Receta(id)}, {ultimos("codigopacientereceta"), ultimos("codigoreceta")})
    End Sub

    <Fact>
    Public Sub Despachar_BajaLaExistenciaYCierraLaReceta()
        Dim id = PacienteConCita("Despachada")
        Recetar(id)
        Dim idreceta = Receta(id)
        Dim filas As Object() = Llamar("PacienteReceta", "{idreceta: " & idreceta & "}")
        ' Row 0 is the treatment row, with an empty medicine, and its fecha is the next-visit
        ' date. Row 1 is the first medicine sent.
        Assert.Equal({"Reposo en cama", "", "16/01/2027"}, {filas(0)("idtratamiento"), filas(0)("idmedicina"), filas(0)("fecha")})
        Assert.Equal("Amoxicilina 500 mg", filas(1)("idmedicina"))
        Dim antes = Existencia("Amoxicilina")
        ' The prescription rows report current stock, the same figure ConsultaTratamiento gives.
        Assert.Equal(antes, filas(1)("existencia"))
        Dim documento = sitio.Obtener("/privado/" & Despachar(id, idreceta, "3"))
        Assert.Equal(antes - 3, Existencia("Amoxicilina"))
        Assert.Contains("Despachada Consulta", documento)
        Assert.Contains("20/01/2027", documento)
        ' After dispensing, the prescription leaves the queue, so a second dispatch of the same
        ' idreceta is refused.
        Assert.DoesNotContain(CType(Llamar("DespacharRecetas", "{}"), Object()), Function(r) r("idconsulta") = idreceta)
        Assert.StartsWith("ERROR", Despachar(id, idreceta, "1"))
    End Sub

    <Fact>
    Public Sub Despachar_MasQueLaExistenciaSeRechazaSinTocarNada()
        Dim id = PacienteConCita("Sinexistencia")
        Recetar(id)
        Dim antes = Existencias()
        ' One more than stock: with 50 in stock the request asks for "51".
        Assert.StartsWith("ERROR", Despachar(id, Receta(id), (antes(0) + 1).ToString()))
        ' Neither medicine moves, not even ibuprofen's valid 1, so a refused dispatch changes
        ' nothing at all.
        Assert.Equal(antes, Existencias())
        ' The prescription is still pending, and only once.
        Assert.Equal(1, CType(Llamar("DespacharRecetas", "{}"), Object()).Count(Function(r) r("idpaciente") = id))
    End Sub

    ''' <summary>
    ''' "Despachar" through the page's script in Chromium: a quantity above stock is refused before
    ''' anything is sent; 6 of ~50 and 9 of ~80, which a text comparison would refuse, are dispensed,
    ''' once a try that fails on the server has shown its error and left stock untouched.
    ''' </summary>
    <Fact>
    Public Sub Despachar_EnLaPagina_CantidadesEnExistenciaPasanYLaQueLaSuperaNo()
        Dim id = PacienteConCita("Navegador")
        Recetar(id)
        Dim antes = Existencias()
        Using navegador = sitio.Navegador()
            navegador.Navigate().GoToUrl(sitio.Url("/privado/paciente.aspx"))
            navegador.FindElement(By.Id("mostrardespacho")).Click()
            ' Each pending prescription is a div whose id is "idpaciente|idreceta", for example
            ' "57|12".
            navegador.FindElement(By.XPath("//div[@id='" & id & "|" & Receta(id) & "']")).Click()
            Dim cantidades = {navegador.FindElement(By.Id("txtcantidad2")), navegador.FindElement(By.Id("txtcantidad3"))}
            cantidades(0).Clear()
            cantidades(0).SendKeys("500")
            navegador.FindElement(By.Id("btnguardarreceta")).Click()
            navegador.FindElement(By.XPath("//*[text()='Existe por lo menos una cantidad de medicina para despachar invalida']"))
            Assert.Equal(antes, Existencias())
            For Each cantidad In cantidades
                cantidad.Clear()
            Next
            cantidades(0).SendKeys("6")
            cantidades(1).SendKeys("9")
            ' While the service file is moved away, the click's request fails on the server, and
            ' the page must show its error notification.
            sitio.SinServicio("WSConsultamedica.asmx", Sub()
                                                          navegador.FindElement(By.Id("btnguardarreceta")).Click()
                                                          navegador.FindElement(By.CssSelector(".jGrowl-notification.error"))
                                                      End Sub)
            Assert.Equal(antes, Existencias())
            ' The service is back, and the fields still hold 6 and 9 from before.
            navegador.FindElement(By.Id("btnguardarreceta")).Click()
            ' The dispensing document opens inside a fancybox iframe, so the driver must switch
            ' into it before reading its heading.
            navegador.SwitchTo().Frame(navegador.FindElement(By.ClassName("fancybox-iframe")))
            Assert.Contains("Despacho de la receta", navegador.FindElement(By.TagName("h2")).Text)
            Assert.Equal({antes(0) - 6, antes(1) - 9}, Existencias())
        End Using
    End Sub

    <Fact>
    Public Sub Recetar_SinCitaOConTratamientoDesconocidoSeRechaza()
        Dim id = PacienteConCita("Tratamientodesconocido")
        Assert.StartsWith("ERROR", Recetar(id, "No existe"))
        Assert.Contains(id, EnEspera())
        Dim sinCita As Integer = PacienteTests.Guardar(sitio, "Sincita", "Consulta")("idpaciente")
        Assert.StartsWith("ERROR", Recetar(sinCita))
    End Sub

    <Fact>
    Public Sub Ficha_MuestraLosDatosDelPaciente()
        Dim id As Integer = PacienteTests.Guardar(sitio, "Fichada", "Consulta")("idpaciente")
        ' The card is decoded from HTML entities before searching, so that accented text such as
        ' "Hondureña" can match. Nationality 3 is shown as that text, and 19900131 as 31/01/1990.
        Dim documento = WebUtility.HtmlDecode(sitio.Obtener("/privado/" & Llamar("fichaPaciente", "{'idPaciente':" & id & "}")))
        For Each texto In {"Fichada Consulta", "31/01/1990", "Hondureña", "Penicilina"}
            Assert.Contains(texto, documento)
        Next
        ' An unknown patient id gives an "ERROR" text instead of a document path.
        Assert.StartsWith("ERROR", Llamar("fichaPaciente", "{'idPaciente':999999}"))
    End Sub
End Class
