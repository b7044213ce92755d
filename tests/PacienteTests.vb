''' <summary>The patient register through WSPuesto and WSPaciente as the site serves them.</summary>
<Collection("Sitio")>
Public Class PacienteTests
    ''' <summary>
    ''' This is the site fixture shared by the whole "Sitio" collection.
    ''' </summary>
    Private ReadOnly sitio As Sitio

    Public Sub New(ByVal sitio As Sitio)
        Me.sitio = sitio
    End Sub

    ''' <summary>Registers a patient as the page's "Guardar" does; gives the whole first answer row.</summary>
    Friend Shared Function Guardar(ByVal sitio As Sitio, ByVal nombre As String, ByVal apellido As String, Optional ByVal fecha As String = "19900131") As Object
        ' fecha is given as yyyyMMdd. Nationality 3 and the allergy "Penicilina" are what other
        ' tests read back. Only row 0 of the answer is returned, which carries "mensaje" and
        ' "idpaciente".
        Return sitio.Llamar("/WSPaciente.asmx/PacienteGuardar", "{nombre: """ & nombre & """,apellido:""" & apellido &
            """,estado:""Casado"",direccion:""Zona 1"",telefono:""5555"",edad:""36"",fechanacimiento:""" & fecha &
            """,ocupacion:""MAESTRO"",nacionalidad:""3"",datosextras:""ninguno"",correo:""0"",nhijos:""2"",operaciones:""0""," &
            "recomendado:""Radio"",genero:""F"",foto:"""",idempresa:""1"",alergias:""Penicilina""}")(0)
    End Function

    ''' <summary>
    ''' The id is typed Object so callers can pass values taken straight from answers. The result is
    ''' an array of rows, and it is empty when no patient has that id.
    ''' </summary>
    Private Function Buscar(ByVal id As Object) As Object
        Return sitio.Llamar("/WSPaciente.asmx/PacienteBuscar", "{idpaciente: """ & id & """}")
    End Function

    ''' <summary>
    ''' As the search test shows, tipo "1" searches by code, "2" by name and "3" by surname.
    ''' </summary>
    Private Function Autocompletar(ByVal texto As String, ByVal tipo As String) As Object()
        Return sitio.Llamar("/WSPaciente.asmx/PacienteBuscarAutocomplete", "{ 'busquedapaciente': '" & texto & "','tipoBusqueda':'" & tipo & "' }")
    End Function

    <Fact>
    Public Sub DatosDeInicio_FechasNacionalidadesYMedicos()
        ' The date comes in dd/MM/yyyy form. The next consultation is always one month after
        ' today, so 15/03 gives 15/04.
        Assert.Equal(Date.Today.ToString("dd/MM/yyyy"), sitio.Llamar("/WSPaciente.asmx/FechaActual", "{}"))
        Assert.Equal(Date.Today.AddMonths(1).ToString("dd/MM/yyyy"), sitio.Llamar("/WSPaciente.asmx/proximaConsulta", "{}"))
        Assert.Contains(CType(sitio.Llamar("/WSPuesto.asmx/NacionalidadDatos", "{}"), Object()), Function(n) n("idpuesto") = 2)
        Assert.All(CType(sitio.Llamar("/WSPaciente.asmx/MedicoDatos", "{}"), Object()), Sub(m) Assert.NotEmpty(m("nombre")))
    End Sub

    <Fact>
    Public Sub Ocupacion_SoloLasQueContienenLoEscrito()
        Dim profesiones As Object() = sitio.Llamar("/WSPuesto.asmx/ProfesionDatosFiltrado", "{ 'nombre': 'ma'}")
        Assert.NotEmpty(profesiones)
        ' The match ignores case, so "MAESTRO" counts as containing "ma".
        Assert.All(profesiones, Sub(p) Assert.Contains("ma", CStr(p("nombre")).ToLower()))
    End Sub

    <Fact>
    Public Sub Guardar_DaCodigoYElPacienteQuedaRegistrado()
        Dim respuesta = Guardar(sitio, "Rosa", "Guardado Uno")
        Assert.Equal("Paciente creado correctamente", respuesta("mensaje"))
        Assert.Equal("Rosa", Buscar(respuesta("idpaciente"))(0)("nombre"))
    End Sub

    <Fact>
    Public Sub Buscar_PorCodigoNombreYApellido()
        Dim id As Integer = Guardar(sitio, "Eulalia", "Buscada Tres")("idpaciente")
        ' A code search still finds the patient with a leading zero: id 42 searched as "042".
        Assert.Equal(id, Autocompletar("0" & id, "1").Single()("idpaciente"))
        ' A name search answers with name and surname joined in one "nombre" field.
        Assert.Equal("Eulalia Buscada Tres", Autocompletar("ulali", "2").Single()("nombre"))
        Assert.Equal(id, Autocompletar("uscada tr", "3").Single()("idpaciente"))
        ' A surname fragment matches nothing when the search is by name.
        Assert.Empty(Autocompletar("uscada tr", "2"))
    End Sub

    <Fact>
    Public Sub Editar_CargaLosDatosConLaFechaComoLaPagina()
        Dim paciente = Buscar(Guardar(sitio, "Carmen", "Editada", "19851105")("idpaciente"))(0)
        ' "19851105", sent as yyyyMMdd, comes back as "05/11/1985", the form the edit page uses.
        ' Nationality comes back as a number.
        Assert.Equal("05/11/1985", paciente("fechanacimiento"))
        Assert.Equal(3, paciente("nacionalidad"))
        Assert.Equal("Penicilina", paciente("alergias"))
        Assert.Equal("Casado", paciente("estado"))
    End Sub

    <Fact>
    Public Sub Actualizar_CambiaLosDatosYConservaAlergias()
        Dim id = Guardar(sitio, "Pedro", "Actualizado")("idpaciente")
        Dim respuesta = sitio.Llamar("/WSPaciente.asmx/PacienteActualizar", "{idpaciente:""" & id & """,nombre: ""Pedro Pablo"",apellido:""Actualizado""," &
            "estado:""Soltero"",direccion:""Zona 9"",telefono:""7777"",edad:""40"",fechanacimiento:""19860228"",ocupacion:""CONTADOR"",nacionalidad:""2""," &
            "datosextras:"""",correo:""p@x"",nhijos:""1"",operaciones:""1"",recomendado:""Television"",genero:""M"",foto:"""",idempresa:""1""}")
        Assert.Equal("Paciente actualizado correctamente", respuesta(0)("mensaje"))
        Dim paciente = Buscar(id)(0)
        Assert.Equal({"Pedro Pablo", "Zona 9", "28/02/1986", "Penicilina"},
                     {paciente("nombre"), paciente("direccion"), paciente("fechanacimiento"), paciente("alergias")})
    End Sub

    ''' <summary>
    ''' The patient form through the page's own script in Chromium: a save that fails on the server
    ''' shows the error; an address with a double quote and a backslash is saved and updated as typed,
    ''' the patient found again by a surname with an apostrophe; a confirmed deletion says so.
    ''' </summary>
    <Fact>
    Public Sub Formulario_EnLaPagina_GuardaActualizaYEliminaLoEscrito()
        Using navegador = sitio.Navegador()
            Dim espera As New Support.UI.WebDriverWait(navegador, TimeSpan.FromSeconds(15))
            ' Clicks hidden behind dialogs or overlays that are still fading out are retried
            ' rather than failing, for up to 15 seconds.
            espera.IgnoreExceptionTypes(GetType(ElementClickInterceptedException), GetType(ElementNotInteractableException))
            Dim pulsar = Sub(ByVal por As By) espera.Until(Function(d)
                                                               d.FindElement(por).Click()
                                                               Return True
                                                           End Function)
            navegador.Navigate().GoToUrl(sitio.Url("/privado/paciente.aspx"))
            ' The page's script fills the birth date on load, so a non-empty value shows the
            ' script has run.
            espera.Until(Function(d) d.FindElement(By.Id("txtfechanacimiento")).GetAttribute("value") <> "")
            navegador.FindElement(By.Id("txtnombre")).SendKeys("Clarisa")
            navegador.FindElement(By.Id("txtapellido")).SendKeys("D'Angelo")
            navegador.FindElement(By.Id("txtedad")).SendKeys("30")
            navegador.FindElement(By.Id("txtdireccion")).SendKeys("Calle ""5"" \ zona 1")
            sitio.SinServicio("WSPaciente.asmx", Sub()
                                                     pulsar(By.Id("btnguardar"))
                                                     navegador.FindElement(By.CssSelector(".jGrowl-notification.error"))
                                                 End Sub)
            ' With the service restored, the same form saves. The Cancelar button of the
            ' confirmation dialog shows it succeeded, and hidpaciente then holds the new id.
            pulsar(By.Id("btnguardar"))
            navegador.FindElement(By.XPath("//button[text()='Cancelar']"))
            Dim id = navegador.FindElement(By.Id("hidpaciente")).GetAttribute("value")
            Assert.Equal("Calle ""5"" \ zona 1", Buscar(id)(0)("direccion"))
            ' Closing the dialog leaves a fancybox open, and Escape dismisses it before the search
            ' controls can be used.
            pulsar(By.XPath("//button[text()='Cancelar']"))
            navegador.FindElement(By.ClassName("fancybox-close"))
            navegador.FindElement(By.TagName("body")).SendKeys(Keys.Escape)
            pulsar(By.Id("optApellido"))
            navegador.FindElement(By.Id("txtbusqueda")).SendKeys("D'Ang")
            ' The autocomplete lists the full name in upper case.
            pulsar(By.XPath("//ul[contains(@class,'ui-autocomplete')]//*[text()=""CLARISA D'ANGELO""]"))
            pulsar(By.Id("btnbuscar"))
            Dim direccion = navegador.FindElement(By.Id("txtdireccion"))
            ' The address field fills only once the search answer has loaded, and clearing it
            ' earlier would be undone.
            espera.Until(Function(d) direccion.GetAttribute("value") <> "")
            direccion.Clear()
            direccion.SendKeys("Avenida ""B"" \ 7")
            pulsar(By.Id("btnactualizar"))
            navegador.FindElement(By.XPath("//*[text()='Paciente actualizado correctamente']"))
            Assert.Equal("Avenida ""B"" \ 7", Buscar(id)(0)("direccion"))
            pulsar(By.Id("btnbuscar"))
            ' Deleting first needs the patient loaded again by the search, then a click on Ok to
            ' confirm.
            pulsar(By.Id("btneliminar"))
            pulsar(By.XPath("//button[text()='Ok']"))
            navegador.FindElement(By.XPath("//*[text()='Dato eliminado correctamente']"))
            Assert.Empty(Buscar(id))
        End Using
    End Sub

    <Fact>
    Public Sub Eliminar_BorraAlPacienteConSusCitas()
        Dim id = Guardar(sitio, "Tomas", "Eliminado")("idpaciente")
        ' The appointment makes sure a patient with appointments can still be deleted.
        sitio.Llamar("/WSPaciente.asmx/PacienteGuardarCita", "{idpaciente: """ & id & """,iddoctor: ""1""}")
        Assert.Equal("Paciente eliminado correctamente", sitio.Llamar("/WSPaciente.asmx/PacienteEliminar", "{idpaciente: """ & id & """}"))
        Assert.Empty(Buscar(id))
    End Sub

    <Fact>
    Public Sub CrearCita_ConElMedicoElegido()
        Dim id = Guardar(sitio, "Lucia", "Citada")("idpaciente")
        Assert.Equal("Cita creada correctamente", sitio.Llamar("/WSPaciente.asmx/PacienteGuardarCita", "{idpaciente: """ & id & """,iddoctor: ""2""}")(0)("mensaje"))
    End Sub

    <Fact>
    Public Sub UltimosDatos_MuestranAlUltimoPacienteRegistrado()
        Dim id = Guardar(sitio, "Ultima", "Registrada")("idpaciente")
        ' The answer is a single object, not an array of rows.
        Dim datos = sitio.Llamar("/WSPaciente.asmx/mostrarUltimosDatosActualizados", "{}")
        Assert.Equal({id, "Ultima", "Registrada", "Zona 1"},
                     {datos("codigopaciente"), datos("nombrepaciente"), datos("apellidopaciente"), datos("direccionpaciente")})
        ' The creation date begins with today's date, and anything after it is not checked.
        Assert.StartsWith(Date.Today.ToString("dd/MM/yyyy"), datos("fechacreacionpaciente"))
    End Sub

    <Fact>
    Public Sub EntradaInvalida_ContestaError()
        Dim respuesta = Guardar(sitio, "Fecha", "Ilegible", "undefinedundefined")
        Assert.StartsWith("ERROR", respuesta("mensaje"))
        Assert.Empty(Autocompletar("Ilegible", "3"))
        ' Id 999999 is assumed not to exist. Deleting, booking and updating for it each answer
        ' with "ERROR".
        Assert.StartsWith("ERROR", sitio.Llamar("/WSPaciente.asmx/PacienteEliminar", "{idpaciente: ""999999""}"))
        Assert.StartsWith("ERROR", sitio.Llamar("/WSPaciente.asmx/PacienteGuardarCita", "{idpaciente: ""999999"",iddoctor: ""1""}")(0)("mensaje"))
        Assert.StartsWith("ERROR", sitio.Llamar("/WSPaciente.asmx/PacienteActualizar", "{idpaciente:""999999"",nombre: ""X"",apellido:""Y"",estado:"""",direccion:""""," &
            "telefono:"""",edad:"""",fechanacimiento:""19860228"",ocupacion:"""",nacionalidad:""2"",datosextras:"""",correo:"""",nhijos:"""",operaciones:""""," &
            "recomendado:"""",genero:"""",foto:"""",idempresa:""1""}")(0)("mensaje"))
    End Sub
End Class
