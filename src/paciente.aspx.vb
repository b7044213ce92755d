Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP

    ''' <summary>
    ''' Concrete page type served for ~/privado/paciente.aspx. Fields it assigns while building the
    ''' tree (usuario, hidpaciente) are inherited from privado_paciente, so renaming them there
    ''' breaks these builders.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class privado_paciente_aspx
        Inherits privado_paciente

        ''' <summary>
        ''' Shared across every request in the application domain. The first instance built sets it,
        ''' so the dependency list below is computed once, not per request.
        ''' </summary>
        Private Shared __initialized As Boolean

        ''' <summary>
        ''' Holds the wrapped form of the two dependency paths. FrameworkInitialize passes it to
        ''' AddWrappedFileDependencies on every request, so it must be set before the first
        ''' request's control tree is built.
        ''' </summary>
        Private Shared __fileDependencies As Object

        ''' <summary>
        ''' Resolved once, when the type is first touched. It is Nothing when the Page Inspector
        ''' tracing assembly cannot be loaded, and then every __PageInspector_SetTraceData call does
        ''' nothing.
        ''' </summary>
        Private Shared __PageInspector_SetTraceDataMethod As System.Reflection.MethodInfo = __PageInspector_LoadHelper("SetTraceData")

        ''' <summary>
        ''' Constructor: sets the page's path, records its file dependencies once per application
        ''' domain, and sets the execution timeout for the request.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            ' Runs first so the base Page is initialised before its path and timeout are set on
            ' it.
            MyBase.New()
            ' This must match where the file lives. Every relative reference in the markup is
            ' resolved by the browser against the /privado/ folder: stylesheets and scripts under
            ' "../", the .asmx services under "../", the fancyBox files under "source/", and the
            ' webcam targets "subirfoto.aspx" and "paciente.aspx/actualizarfoto". Serving this
            ' class from another folder breaks styles, scripts and every service call.
            Me.AppRelativeVirtualPath = "~/privado/paciente.aspx"
            ' Only the first instance fills __fileDependencies. Later instances reuse the shared
            ' value, and the list never changes.
            If Not __initialized Then
                ' Upper bound 1 gives two slots: the markup file and its code file.
                Dim dependencies(1) As String
                ' A change to the markup file invalidates the compiled page.
                dependencies(0) = "~/privado/paciente.aspx"
                ' A change to the code file also invalidates it, so editing either file forces the
                ' page to be rebuilt.
                dependencies(1) = "~/privado/paciente.aspx.vb"
                ' The wrapped list is what AddWrappedFileDependencies expects later. Storing it
                ' avoids wrapping the same two paths on each request.
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                ' Set only after __fileDependencies has been assigned. Within this constructor,
                ' any instance that sees True therefore finds the list already present.
                __initialized = True
            End If
            ' ScriptTimeout is in seconds. 30000000 / 86400 ≈ 347 days, so the execution timeout
            ' never cuts short a request to this page in practice. ASP.NET applies this limit only
            ' when debug compilation is off.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Reports that handlers are not wired by name.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                ' With False, methods named Page_Load, Page_Init and so on in privado_paciente are
                ' not called just because of their names. A handler runs only if it is attached
                ' with Handles or AddHandler.
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Builds the whole document head and the start of the header bar as one literal. The text
        ''' stops inside an open &lt;p&gt; right after "Usuario Conectado: ". The usuario label is
        ''' added next so it renders inside that paragraph, and __BuildControl__control3 begins with
        ''' "&lt;/p&gt;" to close it. Moving any piece out of order breaks the HTML structure.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As LiteralControl
            ' The script keeps three kinds of patient id. The global codigopaciente is set by
            ' seleccionaPaciente, or by a successful save, and read by btnbuscar, btnactualizar,
            ' btneliminar and crearCita. The hidden hidpaciente is read by guardarutaimagen,
            ' establecefoto and mostrarFicha. The empty string means "no patient chosen" for both.
            ' mostrarFicha clears both on success, so a new search is needed before the next edit,
            ' appointment or photo.
            Dim literal As LiteralControl = New LiteralControl(vbCrLf & vbCrLf &
                "<!doctype html>" & vbCrLf &
                "<html lang=""en"">" & vbCrLf & vbCrLf &
                "<head>" & vbCrLf &
                vbTab & "<meta charset=""utf-8""/>" & vbCrLf &
                vbTab & "<title> CLINICA DEMO Online</title>" & vbCrLf &
                vbTab & vbCrLf &
                vbTab & "<link rel=""stylesheet"" href=""../css/layout.css"" type=""text/css"" media=""screen"" />" & vbCrLf & vbCrLf &
                "        <link href=""../css/notifications.css"" rel=""stylesheet"" type=""text/css"" />" & vbCrLf &
                "    <link href=""../css/jquery-ui-1.8.24.custom.css"" rel=""stylesheet"" type=""text/css"" />" & vbCrLf & vbCrLf &
                vbTab & "<link rel=""stylesheet"" href=""../css/sexyalertbox.css"" type=""text/css"" media=""screen"" />" & vbCrLf &
                "    <link href=""source/jquery.fancybox.css"" rel=""stylesheet"" type=""text/css"" />" & vbCrLf &
                "    " & vbCrLf &
                "    <!--[if lt IE 9]>" & vbCrLf &
                vbTab & "<link rel=""stylesheet"" href=""css/ie.css"" type=""text/css"" media=""screen"" />" & vbCrLf &
                vbTab & "<script src=""http://html5shim.googlecode.com/svn/trunk/html5.js""></script>" & vbCrLf &
                vbTab & "<![endif]-->" & vbCrLf &
                vbTab & "<!--<script src=""../js/jquery-1.5.2.min.js"" type=""text/javascript""></script>-->" & vbCrLf &
                "    <script src=""../js/jquery-1.8.2.min.js"" type=""text/javascript""></script>" & vbCrLf &
                "    <script src=""source/jquery.fancybox.pack.js"" type=""text/javascript""></script>" & vbCrLf &
                vbTab & "<script src=""../js/hideshow.js"" type=""text/javascript""></script>" & vbCrLf &
                vbTab & "<script src=""../js/jquery.tablesorter.min.js"" type=""text/javascript""></script>" & vbCrLf &
                vbTab & "<script type=""text/javascript"" src=""../js/jquery.equalHeight.js""></script>" & vbCrLf &
                "    <script type=""text/javascript"" src=""../js/jquery.easing.1.3.js""></script>" & vbCrLf &
                "    <script type=""text/javascript"" src=""../js/sexyalertbox.v1.2.jquery.js""></script>" & vbCrLf &
                "    <script type=""text/javascript"" src=""../js/jquery-ui-1.8.24.custom.min.js""></script>" & vbCrLf &
                "    <link href=""../css/jquery-ui-1.8.24.custom.css"" rel=""stylesheet"" type=""text/css"" />" & vbCrLf &
                "    <script src=""../js/webcam.js"" type=""text/javascript""></script>" & vbCrLf &
                "        <script src=""../js/mylibs/jquery.notifications.js"" type=""text/javascript""></script>" & vbCrLf & vbCrLf &
                "        <style type=""text/css"">" & vbCrLf &
                "    " & vbCrLf &
                "    table {" & vbCrLf &
                "    *border-collapse: collapse; /* IE7 and lower */" & vbCrLf &
                "    border-spacing: 0;" & vbCrLf &
                "    width: 100%;    " & vbCrLf &
                "}" & vbCrLf & vbCrLf &
                ".bordered {" & vbCrLf &
                "    border: solid #ccc 1px;" & vbCrLf &
                "    -moz-border-radius: 6px;" & vbCrLf &
                "    -webkit-border-radius: 6px;" & vbCrLf &
                "    border-radius: 6px;" & vbCrLf &
                "    -webkit-box-shadow: 0 1px 1px #ccc; " & vbCrLf &
                "    -moz-box-shadow: 0 1px 1px #ccc; " & vbCrLf &
                "    box-shadow: 0 1px 1px #ccc;     " & vbCrLf &
                "}" & vbCrLf & vbCrLf &
                ".bordered tr:hover {" & vbCrLf &
                "    background: #fbf8e9;" & vbCrLf &
                "    -o-transition: all 0.1s ease-in-out;" & vbCrLf &
                "    -webkit-transition: all 0.1s ease-in-out;" & vbCrLf &
                "    -moz-transition: all 0.1s ease-in-out;" & vbCrLf &
                "    -ms-transition: all 0.1s ease-in-out;" & vbCrLf &
                "    transition: all 0.1s ease-in-out;     " & vbCrLf &
                "}    " & vbCrLf &
                "    " & vbCrLf &
                ".bordered td, .bordered th {" & vbCrLf &
                "    border-left: 1px solid #ccc;" & vbCrLf &
                "    border-top: 1px solid #ccc;" & vbCrLf &
                "    padding: 2px;" & vbCrLf &
                "    text-align: left;    " & vbCrLf &
                "}" & vbCrLf & vbCrLf &
                ".bordered th {" & vbCrLf &
                "    background-color: #dce9f9;" & vbCrLf &
                "    background-image: -webkit-gradient(linear, left top, left bottom, from(#ebf3fc), to(#dce9f9));" & vbCrLf &
                "    background-image: -webkit-linear-gradient(top, #ebf3fc, #dce9f9);" & vbCrLf &
                "    background-image:    -moz-linear-gradient(top, #ebf3fc, #dce9f9);" & vbCrLf &
                "    background-image:     -ms-linear-gradient(top, #ebf3fc, #dce9f9);" & vbCrLf &
                "    background-image:      -o-linear-gradient(top, #ebf3fc, #dce9f9);" & vbCrLf &
                "    background-image:         linear-gradient(top, #ebf3fc, #dce9f9);" & vbCrLf &
                "    -webkit-box-shadow: 0 1px 0 rgba(255,255,255,.8) inset; " & vbCrLf &
                "    -moz-box-shadow:0 1px 0 rgba(255,255,255,.8) inset;  " & vbCrLf &
                "    box-shadow: 0 1px 0 rgba(255,255,255,.8) inset;        " & vbCrLf &
                "    border-top: none;" & vbCrLf &
                "    text-shadow: 0 1px 0 rgba(255,255,255,.5); " & vbCrLf &
                "}" & vbCrLf & vbCrLf &
                ".bordered td:first-child, .bordered th:first-child {" & vbCrLf &
                "    border-left: none;" & vbCrLf &
                "}" & vbCrLf & vbCrLf &
                ".bordered th:first-child {" & vbCrLf &
                "    -moz-border-radius: 6px 0 0 0;" & vbCrLf &
                "    -webkit-border-radius: 6px 0 0 0;" & vbCrLf &
                "    border-radius: 6px 0 0 0;" & vbCrLf &
                "}" & vbCrLf & vbCrLf &
                ".bordered th:last-child {" & vbCrLf &
                "    -moz-border-radius: 0 6px 0 0;" & vbCrLf &
                "    -webkit-border-radius: 0 6px 0 0;" & vbCrLf &
                "    border-radius: 0 6px 0 0;" & vbCrLf &
                "}" & vbCrLf & vbCrLf &
                ".bordered th:only-child{" & vbCrLf &
                "    -moz-border-radius: 6px 6px 0 0;" & vbCrLf &
                "    -webkit-border-radius: 6px 6px 0 0;" & vbCrLf &
                "    border-radius: 6px 6px 0 0;" & vbCrLf &
                "}" & vbCrLf & vbCrLf &
                ".bordered tr:last-child td:first-child {" & vbCrLf &
                "    -moz-border-radius: 0 0 0 6px;" & vbCrLf &
                "    -webkit-border-radius: 0 0 0 6px;" & vbCrLf &
                "    border-radius: 0 0 0 6px;" & vbCrLf &
                "}" & vbCrLf & vbCrLf &
                ".bordered tr:last-child td:last-child {" & vbCrLf &
                "    -moz-border-radius: 0 0 6px 0;" & vbCrLf &
                "    -webkit-border-radius: 0 0 6px 0;" & vbCrLf &
                "    border-radius: 0 0 6px 0;" & vbCrLf &
                "}" & vbCrLf & vbCrLf &
                ".textoind" & vbCrLf &
                "{" & vbCrLf &
                "    height:20px;" & vbCrLf &
                "    width:80%;" & vbCrLf &
                "    -webkit-border-radius: 5px;" & vbCrLf &
                "-moz-border-radius: 5px;" & vbCrLf &
                "border-radius: 5px;" & vbCrLf &
                "border: 1px solid #BBBBBB;" & vbCrLf &
                "height: 20px;" & vbCrLf &
                "color: #666666;" & vbCrLf &
                "float:left;" & vbCrLf &
                "-webkit-box-shadow: inset 0 2px 2px #ccc, 0 1px 0 #fff;" & vbCrLf &
                "-moz-box-shadow: inset 0 2px 2px #ccc, 0 1px 0 #fff;" & vbCrLf &
                "box-shadow: inset 0 2px 2px #ccc, 0 1px 0 #fff;" & vbCrLf &
                "padding-left: 5px;" & vbCrLf &
                "background-position: 10px 6px;" & vbCrLf &
                "margin: 0 10px;" & vbCrLf &
                "line-height: 20px;" & vbCrLf &
                "display:block;" & vbCrLf &
                "    }" & vbCrLf &
                "    " & vbCrLf &
                "    .textoind:focus" & vbCrLf &
                "{" & vbCrLf &
                "     background:#F2F5A9;" & vbCrLf &
                "    " & vbCrLf &
                "    }" & vbCrLf &
                "</style>" & vbCrLf & vbCrLf &
                "    <script type=""text/javascript"">" & vbCrLf &
                "        var codigopaciente = """";" & vbCrLf &
                "        var filassintomas = 0;" & vbCrLf &
                "        var filasindicaciones = 0;" & vbCrLf &
                "        var filasmedicamentos = 0;" & vbCrLf & vbCrLf &
                "        function cargarNacionalidades() {" & vbCrLf &
                "            $.ajax({" & vbCrLf &
                "                type: ""POST""," & vbCrLf &
                "                url: ""../WSPuesto.asmx/NacionalidadDatos""," & vbCrLf &
                "                data: ""{}""," & vbCrLf &
                "                contentType: ""application/json; charset=utf-8""," & vbCrLf &
                "                dataType: ""json""," & vbCrLf &
                "                success: datossinacionalidad," & vbCrLf &
                "                error: datosno" & vbCrLf &
                "            });" & vbCrLf &
                "        }" & vbCrLf & vbCrLf &
                "        function datossinacionalidad(msg) {" & vbCrLf &
                "            $(""#txtnacionalidad"").html("""");" & vbCrLf &
                "            $.each(msg.d, function () {" & vbCrLf &
                "                $(""#txtnacionalidad"").append($(""<option></option>"").attr(""value"", this.idpuesto).text(this.nombre))" & vbCrLf &
                "            });" & vbCrLf &
                "            document.getElementById('txtnacionalidad').value = 2;" & vbCrLf &
                "        }" & vbCrLf & vbCrLf &
                "        function datosno(msg) {" & vbCrLf &
                "            alert('Error: ' + msg.responseText);" & vbCrLf &
                "        }" & vbCrLf & vbCrLf &
                "        function mensajecorrecto(mensaje) {" & vbCrLf &
                "            $.jGrowl(mensaje, { theme: 'success' });" & vbCrLf &
                "        }" & vbCrLf & vbCrLf &
                "        function mensajeerror(mensaje) {" & vbCrLf &
                "            $.jGrowl(mensaje, { theme: 'error' });" & vbCrLf &
                "        }" & vbCrLf & vbCrLf &
                "        function mensajeadvertencia(mensaje) {" & vbCrLf &
                "            $.jGrowl(mensaje, { theme: 'warning' });" & vbCrLf &
                "        }" & vbCrLf & vbCrLf &
                "        function mensajeerrorpermanente(mensaje) {" & vbCrLf &
                "            $.jGrowl(mensaje, { theme: 'error', sticky: true });" & vbCrLf &
                "        }" & vbCrLf & vbCrLf &
                "        function mensajecorrectopermanente(mensaje) {" & vbCrLf &
                "            $.jGrowl(mensaje, { theme: 'success', sticky: true });" & vbCrLf &
                "        }" & vbCrLf & vbCrLf &
                "        webcam.set_api_url('subirfoto.aspx');" & vbCrLf &
                "        webcam.set_swf_url('webcam.swf');" & vbCrLf &
                "        webcam.set_quality(50); // JPEG quality (1 - 100)" & vbCrLf &
                "        webcam.set_shutter_sound(true); // play shutter click sound" & vbCrLf &
                "        webcam.shutter_url = 'shutter.mp3';" & vbCrLf &
                "        webcam.set_hook(""onLoad"", null);" & vbCrLf &
                "        webcam.set_hook(""onComplete"", null);" & vbCrLf &
                "        webcam.set_hook(""onError"", null);" & vbCrLf &
                "        //document.write(webcam.get_html(240, 320));" & vbCrLf & vbCrLf &
                "        function abremodal(ruta) {" & vbCrLf &
                "            $.fancybox.open({" & vbCrLf &
                "                href: ruta," & vbCrLf &
                "                type: 'iframe'," & vbCrLf &
                "                padding: 5" & vbCrLf &
                "            });" & vbCrLf &
                "        }" & vbCrLf & vbCrLf &
                "        function mostrarmodal(control) {" & vbCrLf &
                "            $.fancybox.open(""#"" + control);" & vbCrLf &
                "        }" & vbCrLf & vbCrLf &
                "        function camGrabar() {" & vbCrLf &
                "            webcam.reset();" & vbCrLf &
                "            webcam.freeze();" & vbCrLf &
                "            document.getElementById('btngrabarfoto').style.display = 'none';" & vbCrLf &
                "            document.getElementById('btncancelarfoto').style.display = '';" & vbCrLf &
                "            document.getElementById('btnenviarfoto').style.display = '';" & vbCrLf &
                "        }" & vbCrLf &
                "        function camCancelar() {" & vbCrLf &
                "            webcam.reset();" & vbCrLf &
                "            document.getElementById('btngrabarfoto').style.display = '';" & vbCrLf &
                "            document.getElementById('btncancelarfoto').style.display = 'none';" & vbCrLf &
                "            document.getElementById('btnenviarfoto').style.display = 'none';" & vbCrLf &
                "        }" & vbCrLf &
                "        function camEnviar() {" & vbCrLf &
                "            webcam.upload(""subirfoto.aspx"");" & vbCrLf &
                "            webcam.reset();" & vbCrLf &
                "            document.getElementById('btngrabarfoto').style.display = '';" & vbCrLf &
                "            document.getElementById('btncancelarfoto').style.display = 'none';" & vbCrLf &
                "            document.getElementById('btnenviarfoto').style.display = 'none';" & vbCrLf &
                "            setTimeout(""guardarutaimagen();"", 1000);" & vbCrLf &
                "            //guardarutaimagen();" & vbCrLf &
                "            //alert('Si hubieramos configurado un script (PHP, lo que sea) podríamos subir la imagen en JPEG a nuestro servidor.');" & vbCrLf &
                "        }" & vbCrLf & vbCrLf &
                "        function guardarutaimagen() {" & vbCrLf & vbCrLf &
                "            var codigopaciente = document.getElementById('hidpaciente').value;" & vbCrLf &
                "            if (!codigopaciente)" & vbCrLf &
                "                mensajeadvertencia(""No se ha buscado aun algun paciente"");" & vbCrLf &
                "                //Sexy.error(""<h1>Control Medico Web</h1><br/><p> No se ha buscado algun paciente </p>"");" & vbCrLf &
                "            else {" & vbCrLf &
                "                $.ajax({" & vbCrLf &
                "                    type: ""POST""," & vbCrLf &
                "                    url: ""paciente.aspx/actualizarfoto""," & vbCrLf &
                "                    data: '{idpaciente: ' + codigopaciente + '}'," & vbCrLf &
                "                    contentType: ""application/json; charset=utf-8""," & vbCrLf &
                "                    async: false," & vbCrLf &
                "                    dataType: ""json""," & vbCrLf &
                "                    success: actualizaimagen," & vbCrLf &
                "                    error: actualizaimagenno" & vbCrLf &
                "                });" & vbCrLf &
                "            }" & vbCrLf &
                "        }" & vbCrLf & vbCrLf &
                "        function actualizaimagen(msg) {" & vbCrLf &
                "            webcam.freeze();" & vbCrLf &
                "            setTimeout(""close_modal();"", 1);" & vbCrLf &
                "            //codigopaciente = """";" & vbCrLf &
                "            //document.getElementById(""hidpaciente"").value="""";" & vbCrLf & vbCrLf &
                "            //if (confirm(""¿Desea mostrar la ficha del paciente?"")) {" & vbCrLf &
                "                // Respuesta afirmativa..." & vbCrLf &
                "                mostrarFicha();" & vbCrLf &
                "            //}" & vbCrLf & vbCrLf &
                "        }" & vbCrLf & vbCrLf &
                "        function actualizaimagenno(msg) { Sexy.error(""<h1>Control Medico Web</h1><br/><p> ""+ msg.responseText + "" </p>""); }" & vbCrLf & vbCrLf &
                "        function despacharpacientes() {" & vbCrLf &
                "   " & vbCrLf &
                "            $.ajax({" & vbCrLf &
                "                type: ""POST""," & vbCrLf &
                "                url: ""../WSConsultamedica.asmx/DespacharRecetas""," & vbCrLf &
                "                data: '{}'," & vbCrLf &
                "                contentType: ""application/json; charset=utf-8""," & vbCrLf &
                "                dataType: ""json""," & vbCrLf &
                "                success: despacharsi," & vbCrLf &
                "                error: despacharno" & vbCrLf &
                "            });" & vbCrLf &
                "        }" & vbCrLf & vbCrLf &
                "        function despacharsi(msg) {" & vbCrLf &
                "            $(""#divpacientes"").html("""");" & vbCrLf &
                "            $(""#detallereceta"").html("""");" & vbCrLf & vbCrLf &
                "            $.each(msg.d, function () {" & vbCrLf &
                "                console.log(this.nombrepaciente);" & vbCrLf & vbCrLf &
                "                var div = document.createElement('div');" & vbCrLf &
                "                div.id = this.idpaciente + '|' + this.idconsulta;" & vbCrLf &
                "                $(div).text(this.nombrepaciente);" & vbCrLf &
                "                div.className = ""styleface""" & vbCrLf &
                "                $(""#divpacientes"").append(div);" & vbCrLf &
                "                //mensajecorrecto(""Paciente despachado correctamente"");" & vbCrLf &
                "            });" & vbCrLf &
                "        }" & vbCrLf & vbCrLf &
                "        function despacharno(msg) { console.log(msg.responseText); }" & vbCrLf & vbCrLf &
                "        " & vbCrLf &
                "        $(function () {" & vbCrLf & vbCrLf &
                "            $(""#txtfechanacimiento, #txtproximaconsultadespachocompleto, #txtproximaconsultadespacho"").datepicker({" & vbCrLf &
                "                numberOfMonths: 1," & vbCrLf &
                "                dateFormat: 'dd/mm/yy'," & vbCrLf &
                "                showAnim: 'slide'," & vbCrLf &
                "                firstDay: 0" & vbCrLf &
                "            });" & vbCrLf &
                "        });" & vbCrLf & vbCrLf & vbCrLf &
                "        function calculaanionacimiento(edad) {" & vbCrLf &
                "            var fechaactual = document.getElementById('hfechaactual');" & vbCrLf & vbCrLf &
                "            var arreglofecha = fechaactual.value.split(""/"");" & vbCrLf & vbCrLf &
                "            var anio = arreglofecha[2];" & vbCrLf &
                "            var mes = arreglofecha[1];" & vbCrLf &
                "            var dia = arreglofecha[0];" & vbCrLf & vbCrLf &
                "            var anionuevo = parseInt(anio) - parseInt(edad);" & vbCrLf & vbCrLf &
                "            document.getElementById('txtfechanacimiento').value = arreglofecha[0] + '/' + arreglofecha[1] + '/' + anionuevo;" & vbCrLf & vbCrLf &
                "        }" & vbCrLf & vbCrLf &
                "        function proximaConsulta() {" & vbCrLf & vbCrLf &
                "            $.ajax({" & vbCrLf &
                "                type: ""POST""," & vbCrLf &
                "                url: ""../WSPaciente.asmx/proximaConsulta""," & vbCrLf &
                "                data: '{}'," & vbCrLf &
                "                contentType: ""application/json; charset=utf-8""," & vbCrLf &
                "                dataType: ""json""," & vbCrLf &
                "                success: function (msg) {" & vbCrLf &
                "                    document.getElementById('txtproximaconsultadespachocompleto').value = msg.d;" & vbCrLf &
                "                }," & vbCrLf &
                "                error: fechano" & vbCrLf &
                "            });" & vbCrLf &
                "        }" & vbCrLf & vbCrLf &
                "        function fechaactual() {" & vbCrLf &
                "   " & vbCrLf &
                "            $.ajax({" & vbCrLf &
                "                type: ""POST""," & vbCrLf &
                "                url: ""../WSPaciente.asmx/FechaActual""," & vbCrLf &
                "                data: '{}'," & vbCrLf &
                "                contentType: ""application/json; charset=utf-8""," & vbCrLf &
                "                dataType: ""json""," & vbCrLf &
                "                success: fechasi," & vbCrLf &
                "                error: fechano" & vbCrLf &
                "            });" & vbCrLf &
                "        }" & vbCrLf & vbCrLf &
                "        function fechasi(msg) {" & vbCrLf & vbCrLf &
                "            document.getElementById('txtfechanacimiento').value = msg.d;" & vbCrLf &
                "            document.getElementById('hfechaactual').value = msg.d;" & vbCrLf & vbCrLf &
                "        }" & vbCrLf & vbCrLf &
                "        function fechano(msg) {" & vbCrLf &
                "            mensajeerror(msg.responseText);" & vbCrLf &
                "        }" & vbCrLf & vbCrLf &
                "        $(document).ready(function () {" & vbCrLf & vbCrLf &
                "            fechaactual();" & vbCrLf &
                "            cargarNacionalidades();" & vbCrLf &
                "            proximaConsulta();" & vbCrLf &
                "            $(""#btnagregarobservacion"").click(function () {" & vbCrLf &
                "                control = document.getElementById('hobservaciones').value;" & vbCrLf &
                "                var correlativo = control.substring(7, control.length);" & vbCrLf &
                "                var objeto = control.substring(0, 7);" & vbCrLf &
                "                var destino = '';" & vbCrLf &
                "                if (objeto == ""sintobs"")" & vbCrLf &
                "                    destino = 'obssintoma' + correlativo" & vbCrLf &
                "                else if (objeto == ""indiobs"")" & vbCrLf &
                "                    destino = 'obsindicacion' + correlativo" & vbCrLf &
                "                else if (objeto == ""mediobs"")" & vbCrLf &
                "                    destino = 'obsmedicamento' + correlativo" & vbCrLf & vbCrLf &
                "                var observacion = document.getElementById('txtobservacion');" & vbCrLf & vbCrLf &
                "                $(document.getElementById(destino)).text(observacion.value);" & vbCrLf &
                "                observacion.value = """";" & vbCrLf & vbCrLf &
                "                cerrarmodalSencillo(""divagregarobservaciones"");" & vbCrLf & vbCrLf &
                "            });" & vbCrLf & vbCrLf &
                "            $(""#btnguardarreceta"").click(function () {" & vbCrLf &
                "                var n = 1;" & vbCrLf &
                "                var arregloMedicina = new Array();" & vbCrLf &
                "                var numeromedicamentos = 0;" & vbCrLf &
                "                var numerodeerrores = 0;" & vbCrLf &
                "                $('#detallereceta tr').each(function (i) {" & vbCrLf & vbCrLf &
                "                    var cantidad = document.getElementById('txtcantidad' + n);" & vbCrLf &
                "                    var existencia = document.getElementById('tdexistencia' + n);" & vbCrLf &
                "                    /*ESTA FUNCION ES PARA DETERMINAR SI SE ESTA VENDIENDO MAS DE LO QUE SE POSEE EN EXISTENCIA*/" & vbCrLf &
                "                    if (existencia.innerHTML > 0) {" & vbCrLf &
                "                        if (cantidad.value > +existencia.innerHTML) {" & vbCrLf &
                "                            numerodeerrores++;" & vbCrLf &
                "                        }" & vbCrLf &
                "                    }" & vbCrLf &
                "                    var idmedicina = document.getElementById('tdidmedicina' + n);" & vbCrLf &
                "                    if (!$(idmedicina).text()) {" & vbCrLf &
                "                        console.log(""sin datos""); n++;" & vbCrLf &
                "                    }" & vbCrLf &
                "                    else {" & vbCrLf &
                "                        numeromedicamentos++;" & vbCrLf &
                "                        arregloMedicina.push({ idmedicina: $(idmedicina).text(), cantidad: cantidad.value });" & vbCrLf &
                "                        n++;" & vbCrLf &
                "                    }" & vbCrLf &
                "                });" & vbCrLf & vbCrLf &
                "                console.log(arregloMedicina);" & vbCrLf & vbCrLf &
                "                if (numerodeerrores > 0) {" & vbCrLf &
                "                    mensajeadvertencia(""Existe por lo menos una cantidad de medicina para despachar invalida"");" & vbCrLf &
                "                    return;" & vbCrLf &
                "                }" & vbCrLf & vbCrLf &
                "                var datos = document.getElementById('idpacienteactivo').value;" & vbCrLf & vbCrLf &
                "                var arreglo = datos.split(""|"");" & vbCrLf &
                "                var idpaciente = arreglo[0];" & vbCrLf &
                "                var idreceta = arreglo[1];" & vbCrLf & vbCrLf &
                "                if (arregloMedicina.length < 1) { mensajeadvertencia(""No ha seleccionado tratamientos, medicina o sintomas""); return; }" & vbCrLf & vbCrLf &
                "                var proximaconsulta = formatofecha(document.getElementById('txtproximaconsultadespacho').value);" & vbCrLf & vbCrLf &
                "                $.ajax({" & vbCrLf &
                "                    type: ""POST""," & vbCrLf &
                "                    url: ""../WSConsultamedica.asmx/ConfirmarReceta""," & vbCrLf &
                "                    data: ""{'arregloMedicina':"" + JSON.stringify(arregloMedicina) + "",'idpaciente':"" + idpaciente + "",'idreceta':"" + idreceta + "",'numeromedicamentos':"" + numeromedicamentos + "",'Varproximaconsulta':'"" + proximaconsulta + ""'}""," & vbCrLf &
                "                    contentType: ""application/json; charset=utf-8""," & vbCrLf &
                "                    dataType: ""json""," & vbCrLf &
                "                    success: confirmarecetasi," & vbCrLf &
                "                    error: confirmarecetano" & vbCrLf &
                "                });" & vbCrLf &
                "            });" & vbCrLf & vbCrLf &
                "            function confirmarecetasi(msg) {" & vbCrLf &
                "                var mensaje = msg.d;" & vbCrLf &
                "                if (mensaje.substring(0, 5) == ""ERROR"")" & vbCrLf &
                "                    Sexy.error(""<h1>Control Medico Web</h1><br/><p>"" + mensaje + ""</p>"");" & vbCrLf &
                "                else {" & vbCrLf &
                "                    $(""#detallereceta"").html("""");" & vbCrLf &
                "                    var idpacienteactivo = document.getElementById('idpacienteactivo');" & vbCrLf &
                "                    document.getElementById(idpacienteactivo.value).style.display = 'none';" & vbCrLf &
                "                    idpacienteactivo.value = """";" & vbCrLf &
                "                    var pacienteactivo = document.getElementById('pacienteactivo');" & vbCrLf &
                "                    pacienteactivo.innerHTML = """";" & vbCrLf &
                "                    abremodal(mensaje);" & vbCrLf &
                "                }" & vbCrLf & vbCrLf &
                "            }" & vbCrLf & vbCrLf &
                "            $(""#btnguardarrecetacompleta"").click(function () {" & vbCrLf &
                "                var pacienteactivo = document.getElementById('hidpacienteactivodespachocompleto');" & vbCrLf &
                "                var usuario = 1;" & vbCrLf & vbCrLf &
                "                var totalmedicinas = 0;" & vbCrLf &
                "                var totalsintomas = 0;" & vbCrLf &
                "                var totaltratamientos = 0;" & vbCrLf & vbCrLf &
                "                if (!pacienteactivo.value) {" & vbCrLf &
                "                    mensajeadvertencia(""No ha seleccionado un paciente"");" & vbCrLf &
                "                }" & vbCrLf &
                "                else {" & vbCrLf & vbCrLf &
                "                    var idSintoma = '';" & vbCrLf &
                "                    var idIndicacion = '';" & vbCrLf &
                "                    var idMedicamento = '';" & vbCrLf &
                "                    var observaciones = '';" & vbCrLf & vbCrLf &
                "                    /*MEDICINA*/" & vbCrLf &
                "                    var arregloMedicina = new Array();" & vbCrLf &
                "                    $('#detallemedicamentosagregados tr').each(function (index) {" & vbCrLf &
                "                        $(this).children(""td"").each(function (index2) {" & vbCrLf &
                "                            switch (index2) {" & vbCrLf &
                "                                case 0:" & vbCrLf &
                "                                    observaciones = $(this).text();" & vbCrLf &
                "                                    break;" & vbCrLf &
                "                                case 2:" & vbCrLf &
                "                                    idMedicamento = $(this).text();" & vbCrLf &
                "                                    break;" & vbCrLf &
                "                            }" & vbCrLf &
                "                        });" & vbCrLf &
                "                        arregloMedicina.push({ observaciones: observaciones, idmedicina: idMedicamento });" & vbCrLf &
                "                        totalmedicinas++;" & vbCrLf &
                "                    });" & vbCrLf &
                "                    console.log(""total medicinas "" + totalmedicinas);" & vbCrLf &
                "                    /*TRATAMIENTO*/" & vbCrLf &
                "                    var arregloTratamiento = new Array();" & vbCrLf & vbCrLf &
                "                    $('#detalleindicacionesagregados tr').each(function (index) {" & vbCrLf &
                "                        $(this).children(""td"").each(function (index2) {" & vbCrLf &
                "                            switch (index2) {" & vbCrLf &
                "                                case 0:" & vbCrLf &
                "                                    observaciones = $(this).text();" & vbCrLf &
                "                                    break;" & vbCrLf &
                "                                case 2:" & vbCrLf &
                "                                    idIndicacion = $(this).text();" & vbCrLf &
                "                                    break;" & vbCrLf & vbCrLf &
                "                            }" & vbCrLf &
                "                        });" & vbCrLf &
                "                        arregloTratamiento.push({ observaciones: observaciones, idtratamiento: idIndicacion });" & vbCrLf &
                "                        totaltratamientos++;" & vbCrLf &
                "                    });" & vbCrLf & vbCrLf & vbCrLf &
                "                    /*SINTOMAS*/" & vbCrLf &
                "                    var arregloSintoma = new Array();" & vbCrLf & vbCrLf &
                "                    $('#detallesintomasagregados tr').each(function (index) {" & vbCrLf &
                "                        $(this).children(""td"").each(function (index2) {" & vbCrLf &
                "                            switch (index2) {" & vbCrLf &
                "                                case 0:" & vbCrLf &
                "                                    observaciones = $(this).text();" & vbCrLf &
                "                                    break;" & vbCrLf &
                "                                case 2:" & vbCrLf &
                "                                    idSintoma = $(this).text();" & vbCrLf &
                "                                    break;" & vbCrLf & vbCrLf &
                "                            }" & vbCrLf &
                "                        });" & vbCrLf &
                "                        arregloSintoma.push({ observaciones: observaciones, idsintoma: idSintoma });" & vbCrLf &
                "                        totalsintomas++;" & vbCrLf & vbCrLf &
                "                    });" & vbCrLf & vbCrLf &
                "                    var totaldetodo = parseInt(totalmedicinas) + parseInt(totalsintomas) + parseInt(totaltratamientos);" & vbCrLf & vbCrLf &
                "                    console.log(arregloSintoma);" & vbCrLf &
                "                    console.log(arregloTratamiento);" & vbCrLf &
                "                    console.log(arregloMedicina);" & vbCrLf & vbCrLf &
                "                    if (totaldetodo < 1) {" & vbCrLf &
                "                        mensajeadvertencia(""No ha ingresado datos a la consulta"");" & vbCrLf &
                "                        return;" & vbCrLf &
                "                    }" & vbCrLf & vbCrLf &
                "                    var proximaconsultatexto = document.getElementById('txtproximaconsultadespachocompleto');" & vbCrLf &
                "                    if (!proximaconsultatexto.value) { proximaconsultatexto.focus(); mensajeadvertencia(""Ingrese una fecha""); return; }" & vbCrLf &
                "                    var fecha = proximaconsultatexto.value;" & vbCrLf &
                "                    var proximaconsulta = formatofecha(fecha);" & vbCrLf & vbCrLf & vbCrLf &
                "                    $.ajax({" & vbCrLf &
                "                        type: ""POST""," & vbCrLf &
                "                        url: ""../WSConsultamedica.asmx/RecetaGuardarCompleta""," & vbCrLf &
                "                        data: ""{'arregloSintoma':"" + JSON.stringify(arregloSintoma) + "",'arregloMedicina':"" + JSON.stringify(arregloMedicina) + "",'arregloTratamiento':"" + JSON.stringify(arregloTratamiento) + "",'usuario':"" + usuario + "",'idpaciente':"" + pacienteactivo.value + "",'Varproximaconsulta':"" + proximaconsulta + ""}""," & vbCrLf &
                "                        contentType: ""application/json; charset=utf-8""," & vbCrLf &
                "                        dataType: ""json""," & vbCrLf &
                "                        success: guardarecetasi," & vbCrLf &
                "                        error: guardarecetano" & vbCrLf &
                "                    });" & vbCrLf &
                "                }" & vbCrLf &
                "            });" & vbCrLf & vbCrLf &
                "            function guardarecetasi(msg) {" & vbCrLf &
                "                var pacienteactivo = document.getElementById('hidpacienteactivodespachocompleto');" & vbCrLf &
                "                var mensaje = msg.d;" & vbCrLf &
                "                if (mensaje.substring(0, 5) == ""ERROR"") {" & vbCrLf &
                "                    mensajeadvertencia(mensaje);" & vbCrLf &
                "                }" & vbCrLf &
                "                else {" & vbCrLf & vbCrLf &
                "                    agradecimiento();" & vbCrLf & vbCrLf &
                "                    mensajecorrecto(""Datos creados correctamente"");" & vbCrLf & vbCrLf &
                "                    abremodal(mensaje);" & vbCrLf & vbCrLf &
                "                    $(""#detalleindicacionesagregados"").html("""");" & vbCrLf &
                "                    $(""#detallemedicamentosagregados"").html("""");" & vbCrLf &
                "                    $(""#detallesintomasagregados"").html("""");" & vbCrLf &
                "                    pacienteactivo.value = """";" & vbCrLf &
                "                    document.getElementById('codigopaciente').innerHTML = """";" & vbCrLf &
                "                    document.getElementById('nombre').innerHTML = """";" & vbCrLf &
                "                    creapacientesenespera();" & vbCrLf &
                "                }" & vbCrLf &
                "            }" & vbCrLf & vbCrLf &
                "            function guardarecetano(msg) {" & vbCrLf &
                "                mensajeerror(msg.responseText);" & vbCrLf &
                "            }" & vbCrLf & vbCrLf &
                "            function confirmarecetano(msg) { mensajeerror(msg.responseText); }" & vbCrLf &
                "            /*EJECUCION DEL EVENTO CLICK DE LOS PACIENTES QUE ESTAN EN ESPERA PERO QUE EL DOCTOR NO LO REGISTRO EN SU TABLET*/" & vbCrLf &
                "            $("".stylefacecompleto"").live(""click"", function () {" & vbCrLf &
                "                var codigopaciente = $(this).attr('id');" & vbCrLf &
                "                var nombrepaciente = $(this).attr('value');" & vbCrLf &
                "                document.getElementById('hidpacienteactivodespachocompleto').value = codigopaciente;" & vbCrLf &
                "                $('#codigopaciente').text(codigopaciente);" & vbCrLf &
                "                $('#nombre').text(nombrepaciente);" & vbCrLf &
                "                document.getElementById('txtnombrefactura').value = nombrepaciente;" & vbCrLf &
                "                document.getElementById('txtbusquedasintoma').focus();" & vbCrLf &
                "            });" & vbCrLf & vbCrLf & vbCrLf &
                "            /*EJECUCION DEL EVENTO CLICK DE LOS PACIENTES QUE ESTAN EN ESPERA*/" & vbCrLf &
                "            $("".styleface"").live(""click"", function () {" & vbCrLf &
                "                var valor = $(this).attr('id');" & vbCrLf &
                "                var arreglo = valor.split(""|""); //posicion 0 es la receta posicion 1 es el paciente" & vbCrLf &
                "                document.getElementById('pacienteactivo').innerHTML = document.getElementById(valor).innerHTML;" & vbCrLf &
                "                document.getElementById('idpacienteactivo').value = valor;" & vbCrLf & vbCrLf &
                "                $.ajax({" & vbCrLf &
                "                    type: ""POST""," & vbCrLf &
                "                    url: ""../WSConsultamedica.asmx/PacienteReceta""," & vbCrLf &
                "                    data: '{idreceta: ' + arreglo[1] + '}'," & vbCrLf &
                "                    contentType: ""application/json; charset=utf-8""," & vbCrLf &
                "                    dataType: ""json""," & vbCrLf &
                "                    success: muestrarecetasi," & vbCrLf &
                "                    error: muestrarecetano" & vbCrLf &
                "                });" & vbCrLf &
                "            });" & vbCrLf & vbCrLf &
                "            function muestrarecetasi(msg) {" & vbCrLf &
                "                $(""#detallereceta"").html("""");" & vbCrLf &
                "                var cantidad = 0;" & vbCrLf &
                "                var n = 1;" & vbCrLf &
                "                var tds = """";" & vbCrLf &
                "                //style=""display:none;""" & vbCrLf &
                "                var fecha = document.getElementById('txtproximaconsultadespacho');" & vbCrLf &
                "                $.each(msg.d, function () {" & vbCrLf &
                "                    tds = tds + '<tr>';" & vbCrLf &
                "                    tds = tds + '<td id=""tdidtratamiento' + n + '"" class=""sorting_1"">' + codificarhtml(this.idtratamiento) + '</td>';" & vbCrLf & vbCrLf &
                "                    var textoactivo = """";" & vbCrLf &
                "                    if (this.idmedicina == """") { textoactivo = ""disabled='disabled'""; cantidad = 0; }" & vbCrLf &
                "                    else { cantidad = 1; textoactivo = """"; }" & vbCrLf &
                "                    fecha.value = this.fecha;" & vbCrLf &
                "                    tds = tds + '<td id=""tdidmedicina' + n + '"" class=""sorting_1"">' + codificarhtml(this.idmedicina) + '</td>';" & vbCrLf &
                "                    //tds = tds + '<td id=""tdmedicina' + n + '"" class=""sorting_1"">' + this.medicina + '</td>';" & vbCrLf &
                "                    tds = tds + '<td id=""tdexistencia' + n + '"" class=""sorting_1"">' + codificarhtml(this.existencia) + '</td>';" & vbCrLf &
                "                    tds = tds + '<td> <input type=""text"" class=""text"" style=""width:50px;"" id=""txtcantidad' + n + '"" ' + textoactivo + ' value=""' + cantidad + '""/> </td>';" & vbCrLf &
                "                    tds = tds + '</tr>';" & vbCrLf &
                "                    n++;" & vbCrLf & vbCrLf &
                "                });" & vbCrLf &
                "                n--;" & vbCrLf &
                "                document.getElementById('hcontador').value = n;" & vbCrLf & vbCrLf &
                "                $(""#detallereceta"").append(tds);" & vbCrLf &
                "                document.getElementById('txtcantidad1').focus();" & vbCrLf &
                "            }" & vbCrLf & vbCrLf &
                "            function muestrarecetano(msg) {" & vbCrLf &
                "                Sexy.error(""<h1>Control Medico Web</h1><br/><p>"" + msg.responseText + ""</p>"");" & vbCrLf &
                "            }" & vbCrLf & vbCrLf & vbCrLf &
                "            /*CARGAR DROP DE LOS MEDICOS */" & vbCrLf & vbCrLf &
                "            $.ajax({" & vbCrLf &
                "                type: ""POST""," & vbCrLf &
                "                url: ""../WSPaciente.asmx/MedicoDatos""," & vbCrLf &
                "                data: ""{}""," & vbCrLf &
                "                contentType: ""application/json; charset=utf-8""," & vbCrLf &
                "                dataType: ""json""," & vbCrLf &
                "                success: medicosi," & vbCrLf &
                "                error: medicono" & vbCrLf &
                "            });" & vbCrLf & vbCrLf &
                "            function medicosi(msg) {" & vbCrLf & vbCrLf &
                "                $(""#dropmedico"").html("""");" & vbCrLf &
                "                $.each(msg.d, function () {" & vbCrLf &
                "                    $(""#dropmedico"").append($(""<option></option>"").attr(""value"", this.iddoctor).text(this.nombre))" & vbCrLf &
                "                });" & vbCrLf &
                "            }" & vbCrLf & vbCrLf &
                "            function medicono(msg) {" & vbCrLf &
                "                mensajeerror('Error: ' + msg.responseText);" & vbCrLf &
                "            }" & vbCrLf & vbCrLf &
                "            //FUNCION UTILIZADA PARA OCULTAR BOTON ACTUALIZAR,ELIMINAR,CANCELAR Y PARA MOSTRAR EL BOTON GUARDAR, LIMPIAR FORMULARIO Y FOCO A UN TEXTO" & vbCrLf &
                "            function inicializa() {" & vbCrLf &
                "                document.getElementById('btnguardar').style.display = '';" & vbCrLf &
                "                document.getElementById('btnactualizar').style.display = 'none';" & vbCrLf &
                "                document.getElementById('btneliminar').style.display = 'none';" & vbCrLf &
                "                document.getElementById('btncancelar').style.display = 'none';" & vbCrLf &
                "                document.getElementById(""formulario"").reset();" & vbCrLf &
                "                document.getElementById('txtnombre').focus();" & vbCrLf &
                "            }" & vbCrLf & vbCrLf &
                "            function formatofecha(fecha) {" & vbCrLf &
                "                var arreglofecha = fecha.split(""/"");" & vbCrLf &
                "                var anio = arreglofecha[2];" & vbCrLf &
                "                var mes = arreglofecha[1];" & vbCrLf &
                "                var dia = arreglofecha[0];" & vbCrLf &
                "                return (anio + mes + dia);" & vbCrLf &
                "            }" & vbCrLf & vbCrLf &
                "            //When page loads..." & vbCrLf &
                "            $("".tab_content"").hide(); //Hide all content" & vbCrLf &
                "            $(""ul.tabs li:first"").addClass(""active"").show(); //Activate first tab" & vbCrLf &
                "            $("".tab_content:first"").show(); //Show first tab content" & vbCrLf & vbCrLf &
                "            //On Click Event" & vbCrLf &
                "            $(""ul.tabs li"").click(function () {" & vbCrLf & vbCrLf &
                "                $(""ul.tabs li"").removeClass(""active""); //Remove any ""active"" class" & vbCrLf &
                "                $(this).addClass(""active""); //Add ""active"" class to selected tab" & vbCrLf &
                "                $("".tab_content"").hide(); //Hide all tab content" & vbCrLf & vbCrLf &
                "                var activeTab = $(this).find(""a"").attr(""href""); //Find the href attribute value to identify the active tab + content" & vbCrLf &
                "                $(activeTab).fadeIn(); //Fade in the active ID content" & vbCrLf &
                "                return false;" & vbCrLf &
                "            });" & vbCrLf & vbCrLf &
                "            //BOTON BUSCAR EMPRESA" & vbCrLf &
                "            $('#btnbuscar').click(function () {" & vbCrLf & vbCrLf &
                "                if (codigopaciente == """")" & vbCrLf &
                "                    mensajeadvertencia(""No se ha buscado algun paciente"");" & vbCrLf &
                "                else {" & vbCrLf & vbCrLf &
                "                    $.ajax({" & vbCrLf &
                "                        type: ""POST""," & vbCrLf &
                "                        url: ""../WSPaciente.asmx/PacienteBuscar""," & vbCrLf &
                "                        data: '{idpaciente: ""' + codigopaciente + '""}'," & vbCrLf &
                "                        contentType: ""application/json; charset=utf-8""," & vbCrLf &
                "                        dataType: ""json""," & vbCrLf &
                "                        success: buscarsi," & vbCrLf &
                "                        error: buscarno" & vbCrLf &
                "                    });" & vbCrLf &
                "                }" & vbCrLf &
                "            });" & vbCrLf & vbCrLf &
                "            function buscarsi(msg) {" & vbCrLf &
                "                $.each(msg.d, function () {" & vbCrLf &
                "                    document.getElementById('txtnombre').value = this.nombre;" & vbCrLf &
                "                    document.getElementById('txtapellido').value = this.apellido;" & vbCrLf &
                "                    document.getElementById('txtfechanacimiento').value = this.fechanacimiento;" & vbCrLf &
                "                    document.getElementById('txtnacionalidad').value = this.nacionalidad;" & vbCrLf &
                "                    document.getElementById('txtocupacion').value = this.ocupacion;" & vbCrLf &
                "                    document.getElementById('txtdireccion').value = this.direccion;" & vbCrLf &
                "                    document.getElementById('txttelefono').value = this.telefono;" & vbCrLf &
                "                    document.getElementById('txtocupacion').value = this.ocupacion;" & vbCrLf &
                "                    document.getElementById('txtcorreo').value = this.correo;" & vbCrLf &
                "                    document.getElementById('txtnhijos').value = this.nhijos;" & vbCrLf &
                "                    document.getElementById('txtoperaciones').value = this.operaciones;" & vbCrLf &
                "                    document.getElementById('txtalergias').value = this.alergias;" & vbCrLf &
                "                    document.getElementById('txtdatosextras').value = this.datosextras;" & vbCrLf &
                "                    document.getElementById('dropgenero').value = this.genero;" & vbCrLf &
                "                    document.getElementById('droprecomendado').value = this.recomendado;" & vbCrLf &
                "                    document.getElementById('txtnacionalidad').value = this.nacionalidad;" & vbCrLf &
                "                    document.getElementById('dropestado').value = this.estado;" & vbCrLf &
                "                    document.getElementById('btnactualizar').style.display = '';" & vbCrLf &
                "                    document.getElementById('btneliminar').style.display = '';" & vbCrLf &
                "                    document.getElementById('btncancelar').style.display = '';" & vbCrLf &
                "                    document.getElementById('btnguardar').style.display = 'none';" & vbCrLf &
                "                });" & vbCrLf &
                "                document.getElementById('txtnombre').focus();" & vbCrLf &
                "            }" & vbCrLf &
                "            function buscarno(msg) {" & vbCrLf &
                "                mensajeerror(msg.responseText);" & vbCrLf &
                "            }" & vbCrLf & vbCrLf &
                "            //BOTON GUARDAR EMPLEADO" & vbCrLf &
                "            $('#btnguardar').click(function () {" & vbCrLf & vbCrLf &
                "                var apellido = document.getElementById('txtapellido');" & vbCrLf &
                "                var nombre = document.getElementById('txtnombre');" & vbCrLf &
                "                var estado = document.getElementById('dropestado').options[document.getElementById('dropestado').selectedIndex].text;" & vbCrLf &
                "                var direccion = document.getElementById('txtdireccion');" & vbCrLf &
                "                var telefono = document.getElementById('txttelefono');" & vbCrLf &
                "                var edad = document.getElementById('txtedad');" & vbCrLf &
                "                var fechanacimiento = document.getElementById('txtfechanacimiento');" & vbCrLf &
                "                varfechanacimiento = formatofecha(fechanacimiento.value);" & vbCrLf &
                "                var ocupacion = document.getElementById('txtocupacion');" & vbCrLf &
                "                var nacionalidad = document.getElementById('txtnacionalidad');" & vbCrLf &
                "                var alergias = document.getElementById('txtalergias');" & vbCrLf &
                "                //nhijos.value = $.trim(nhijos.value);" & vbCrLf &
                "                var datosextras = document.getElementById('txtdatosextras');" & vbCrLf &
                "                var correo = document.getElementById('txtcorreo');" & vbCrLf &
                "                if (!correo.value) correo.value = 0;" & vbCrLf &
                "                var nhijos = document.getElementById('txtnhijos');" & vbCrLf &
                "                if (!nhijos.value) nhijos.value = 0;" & vbCrLf &
                "                var operaciones = document.getElementById('txtoperaciones');" & vbCrLf &
                "                if (!operaciones.value) operaciones.value = 0;" & vbCrLf &
                "                var recomendado = document.getElementById('droprecomendado').options[document.getElementById('droprecomendado').selectedIndex].text;" & vbCrLf &
                "                var genero = document.getElementById('dropgenero').options[document.getElementById('dropgenero').selectedIndex].text;" & vbCrLf &
                "                var foto = """"; //document.getElementById('txtfoto').value" & vbCrLf & vbCrLf &
                "                var idempresa = 1;" & vbCrLf & vbCrLf &
                "                if (!nombre.value) {" & vbCrLf &
                "                    mensajeadvertencia(""Ingrese los nombres del paciente"");" & vbCrLf &
                "                    nombre.focus();" & vbCrLf &
                "                } else if (!apellido.value) {" & vbCrLf &
                "                    mensajeadvertencia(""Ingrese los apellidos del paciente"");" & vbCrLf &
                "                    apellido.focus();" & vbCrLf &
                "                } else if (!edad.value) {" & vbCrLf &
                "                    mensajeadvertencia(""Ingrese los apellidos del paciente"");" & vbCrLf &
                "                    edad.focus();" & vbCrLf &
                "                } else if (!fechanacimiento.value) {" & vbCrLf &
                "                    mensajeadvertencia(""Ingrese los apellidos del paciente"");" & vbCrLf &
                "                    fechanacimiento.focus();" & vbCrLf &
                "                } else {" & vbCrLf &
                "                    $.ajax({" & vbCrLf &
                "                        type: ""POST""," & vbCrLf &
                "                        url: ""../WSPaciente.asmx/PacienteGuardar""," & vbCrLf &
                "                        data: JSON.stringify({ nombre: nombre.value, apellido: apellido.value, estado: estado, direccion: direccion.value, telefono: telefono.value, edad: edad.value, fechanacimiento: varfechanacimiento, ocupacion: ocupacion.value, nacionalidad: nacionalidad.value, datosextras: datosextras.value, correo: correo.value, nhijos: nhijos.value, operaciones: operaciones.value, recomendado: recomendado, genero: genero, foto: foto, idempresa: idempresa, alergias: alergias.value })," & vbCrLf &
                "                        contentType: ""application/json; charset=utf-8""," & vbCrLf &
                "                        dataType: ""json""," & vbCrLf &
                "                        success: function (msg) { /*GUARDAR PACIENTE*/" & vbCrLf &
                "                            $.each(msg.d, function () {" & vbCrLf &
                "                                var mensaje = this.mensaje;" & vbCrLf &
                "                                var idpaciente = this.idpaciente;" & vbCrLf &
                "                                codigopaciente = this.idpaciente;" & vbCrLf &
                "                                console.log(this.idpaciente);" & vbCrLf & vbCrLf &
                "                                if (mensaje.substring(0, 5) == ""ERROR"")" & vbCrLf &
                "                                    mensajeadvertencia(mensaje);" & vbCrLf &
                "                                else {" & vbCrLf &
                "                                    console.log(""variable "" + idpaciente);" & vbCrLf &
                "                                    document.getElementById('hidpaciente').value = idpaciente;" & vbCrLf &
                "                                    document.getElementById('txtbusqueda').value = nombre.value + ' ' + apellido.value;" & vbCrLf & vbCrLf &
                "                                    crearCita();" & vbCrLf & vbCrLf &
                "                                    //BORRADO DE DATOS" & vbCrLf &
                "                                    document.getElementById('txtapellido').value = """";" & vbCrLf &
                "                                    document.getElementById('txtnombre').value = """";" & vbCrLf &
                "                                    document.getElementById('txtdireccion').value = """";" & vbCrLf &
                "                                    document.getElementById('txttelefono').value = """";" & vbCrLf &
                "                                    document.getElementById('txtedad').value = """";" & vbCrLf &
                "                                    document.getElementById('txtfechanacimiento').value = """";" & vbCrLf &
                "                                    document.getElementById('txtocupacion').value = """";" & vbCrLf &
                "                                    document.getElementById('txtnacionalidad').value = """";" & vbCrLf &
                "                                    document.getElementById('txtalergias').value = """";" & vbCrLf & vbCrLf &
                "                                    document.getElementById('txtdatosextras').value = """";" & vbCrLf &
                "                                    document.getElementById('txtcorreo').value = """";" & vbCrLf &
                "                                    document.getElementById('txtnhijos').value = """";" & vbCrLf &
                "                                    document.getElementById('txtoperaciones').value = """";" & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf &
                "                                    Sexy.confirm('<h1>Informacion</h1><p>El Paciente se ha creado correctamente. ¿Desea Agregar foto al paciente?</p><p>Pulsa ""Ok"" para continuar, o pulsa ""Cancelar"" para salir.</p>', { onComplete:" & vbCrLf &
                "                        function (returnvalue) {" & vbCrLf &
                "                            if (returnvalue) {" & vbCrLf &
                "                                establecefoto();" & vbCrLf &
                "                            }" & vbCrLf &
                "                            else {" & vbCrLf & vbCrLf &
                "                                mostrarFicha();" & vbCrLf & vbCrLf &
                "                            }" & vbCrLf & vbCrLf & vbCrLf &
                "                        }" & vbCrLf &
                "                                    });" & vbCrLf &
                "                                }" & vbCrLf &
                "                            });" & vbCrLf &
                "                        }, /*GUARDAR PACIENTE*/" & vbCrLf &
                "                        error: guardarno" & vbCrLf &
                "                    });" & vbCrLf &
                "                }" & vbCrLf &
                "            });" & vbCrLf & vbCrLf &
                "            function guardarsi(msg) {" & vbCrLf &
                "                $.each(msg.d, function () {" & vbCrLf &
                "                    var mensaje = this.mensaje;" & vbCrLf &
                "                    var idpaciente = this.idpaciente;" & vbCrLf & vbCrLf &
                "                    if (mensaje.substring(0, 5) == ""ERROR"")" & vbCrLf &
                "                        mensajeadvertencia(mensaje);" & vbCrLf &
                "                    else {" & vbCrLf &
                "                        document.getElementById('formulario').reset();" & vbCrLf &
                "                        document.getElementById('hidpaciente').value = idpaciente;" & vbCrLf &
                "                        Sexy.confirm('<h1>Informacion</h1><p>El Paciente se ha creado correctamente. ¿Desea Agregar foto al paciente que se ha creado?</p><p>Pulsa ""Ok"" para continuar, o pulsa ""Cancelar"" para salir.</p>', { onComplete:" & vbCrLf &
                "                        function (returnvalue) {" & vbCrLf &
                "                            if (returnvalue) {" & vbCrLf &
                "                                establecefoto();" & vbCrLf &
                "                            }" & vbCrLf &
                "                        }" & vbCrLf &
                "                        });" & vbCrLf &
                "                    }" & vbCrLf &
                "                });" & vbCrLf &
                "            }" & vbCrLf &
                "            function guardarno(msg) {" & vbCrLf &
                "                mensajeerror(msg.responseText);" & vbCrLf &
                "            }" & vbCrLf & vbCrLf &
                "            $(function () {" & vbCrLf &
                "                $(""#txtocupacion"").autocomplete({" & vbCrLf &
                "                    source: function (request, response) {" & vbCrLf &
                "                        $.ajax({" & vbCrLf &
                "                            url: ""../WSPuesto.asmx/ProfesionDatosFiltrado""," & vbCrLf &
                "                            data: JSON.stringify({ nombre: request.term })," & vbCrLf &
                "                            dataType: ""json""," & vbCrLf &
                "                            type: ""POST""," & vbCrLf &
                "                            contentType: ""application/json; charset=utf-8""," & vbCrLf &
                "                            dataFilter: function (data) { return data; }," & vbCrLf &
                "                            success: function (data) {" & vbCrLf &
                "                                response($.map(data.d, function (item) {" & vbCrLf &
                "                                    return {" & vbCrLf &
                "                                        value: item.nombre.toUpperCase()," & vbCrLf &
                "                                        codigo: item.idpuesto" & vbCrLf &
                "                                    }" & vbCrLf &
                "                                }))" & vbCrLf &
                "                            }," & vbCrLf &
                "                            error: function (XMLHttpRequest, textStatus, errorThrown) {" & vbCrLf &
                "                                alert(textStatus);" & vbCrLf &
                "                            }" & vbCrLf &
                "                        });" & vbCrLf &
                "                    }," & vbCrLf &
                "                    minLength: 2" & vbCrLf &
                "                });" & vbCrLf &
                "            });" & vbCrLf & vbCrLf & vbCrLf &
                "            $(function () {" & vbCrLf &
                "                $(""#txtbusqueda"").autocomplete({" & vbCrLf &
                "                    autoFocus: true," & vbCrLf &
                "                    source: function (request, response) {" & vbCrLf &
                "                        $.ajax({" & vbCrLf &
                "                            url: ""../WSPaciente.asmx/PacienteBuscarAutocomplete""," & vbCrLf &
                "                            data: JSON.stringify({ busquedapaciente: request.term, tipoBusqueda: determinaTipoBusqueda() })," & vbCrLf &
                "                            dataType: ""json""," & vbCrLf &
                "                            type: ""POST""," & vbCrLf &
                "                            contentType: ""application/json; charset=utf-8""," & vbCrLf &
                "                            dataFilter: function (data) { return data; }," & vbCrLf &
                "                            success: function (data) {" & vbCrLf &
                "                                response($.map(data.d, function (item) {" & vbCrLf &
                "                                    return {" & vbCrLf &
                "                                        value: item.nombre.toUpperCase()," & vbCrLf &
                "                                        codigo: item.idpaciente" & vbCrLf &
                "                                    }" & vbCrLf &
                "                                }))" & vbCrLf &
                "                            }," & vbCrLf &
                "                            error: function (XMLHttpRequest, textStatus, errorThrown) {" & vbCrLf &
                "                                alert(textStatus);" & vbCrLf &
                "                            }" & vbCrLf &
                "                        });" & vbCrLf &
                "                    }," & vbCrLf &
                "                    minLength: 2," & vbCrLf &
                "                    select: seleccionaPaciente" & vbCrLf &
                "                });" & vbCrLf &
                "            });" & vbCrLf & vbCrLf & vbCrLf &
                "            function seleccionaPaciente(event, ui) {" & vbCrLf &
                "                // recupera la informacion del producto seleccionado  " & vbCrLf &
                "                var paciente = ui.item.value;" & vbCrLf &
                "                codigopaciente = ui.item.codigo;" & vbCrLf &
                "                mensajecorrectopermanente(""Codigo "" + codificarhtml(ui.item.codigo) + "" "" + codificarhtml(paciente));" & vbCrLf &
                "                document.getElementById('hidpaciente').value = codigopaciente;" & vbCrLf &
                "                //document.getElementById('hidpaciente').value = codigopaciente;" & vbCrLf &
                "            }" & vbCrLf & vbCrLf &
                "            //optTipoBusqueda" & vbCrLf &
                "            $('.optTipoBusqueda').click(function () {" & vbCrLf &
                "                var busqueda = document.getElementById('txtbusqueda');" & vbCrLf &
                "                busqueda.value = """";" & vbCrLf &
                "                busqueda.focus();" & vbCrLf & vbCrLf &
                "            });" & vbCrLf & vbCrLf &
                "            //BOTON ACTUALIZAR LA EMPRESA SELECCIONADA" & vbCrLf &
                "            $('#btnactualizar').click(function () {" & vbCrLf &
                "                var apellido = document.getElementById('txtapellido').value;" & vbCrLf &
                "                var nombre = document.getElementById('txtnombre').value;" & vbCrLf &
                "                var estado = document.getElementById('dropestado').options[document.getElementById('dropestado').selectedIndex].text;" & vbCrLf &
                "                var direccion = document.getElementById('txtdireccion').value;" & vbCrLf &
                "                var telefono = document.getElementById('txttelefono').value;" & vbCrLf &
                "                var edad = document.getElementById('txtedad').value;" & vbCrLf &
                "                var fechanacimiento = document.getElementById('txtfechanacimiento').value;" & vbCrLf &
                "                fechanacimiento = formatofecha(fechanacimiento);" & vbCrLf &
                "                var ocupacion = document.getElementById('txtocupacion').value;" & vbCrLf &
                "                var nacionalidad = document.getElementById('txtnacionalidad');" & vbCrLf &
                "                var genero = document.getElementById('dropgenero');" & vbCrLf &
                "                var recomendado = document.getElementById('droprecomendado');" & vbCrLf &
                "                console.log(genero.selectedIndex);" & vbCrLf & vbCrLf &
                "                if (nacionalidad.selectedIndex == -1) { mensajeadvertencia(""Seleccione una nacionalidad""); nacionalidad.focus(); return; }" & vbCrLf &
                "                if (recomendado.selectedIndex == -1) { mensajeadvertencia(""Seleccione quien lo recomendo""); recomendado.focus(); return; }" & vbCrLf &
                "                if (genero.selectedIndex == -1) { mensajeadvertencia(""Seleccione un genero para el paciente""); genero.focus(); return; }" & vbCrLf & vbCrLf &
                "                var datosextras = document.getElementById('txtdatosextras').value;" & vbCrLf &
                "                var correo = document.getElementById('txtcorreo').value;" & vbCrLf &
                "                var nhijos = document.getElementById('txtnhijos').value;" & vbCrLf &
                "                var operaciones = document.getElementById('txtoperaciones').value;" & vbCrLf &
                "                recomendado = recomendado.options[recomendado.selectedIndex].text;" & vbCrLf &
                "                genero = genero.options[genero.selectedIndex].text;" & vbCrLf & vbCrLf &
                "                var foto = """"; //document.getElementById('txtfoto').value" & vbCrLf &
                "                var idempresa = 1;" & vbCrLf &
                "                var idpaciente = document.getElementById('hidpaciente').value;" & vbCrLf & vbCrLf &
                "                if (codigopaciente == """") {" & vbCrLf &
                "                    mensajeadvertencia(""No ha seleccionado un paciente"");" & vbCrLf &
                "                } else if (!nombre) {" & vbCrLf &
                "                    mensajeadvertencia(""Ingrese el nombre del paciente"");" & vbCrLf &
                "                    document.getElementById('txtnombre').focus();" & vbCrLf &
                "                } else if (!apellido) {" & vbCrLf &
                "                    mensajeadvertencia(""Ingrese apellidos del paciente"");" & vbCrLf &
                "                    document.getElementById('txtapellido').focus();" & vbCrLf & vbCrLf &
                "                } else {" & vbCrLf & vbCrLf &
                "                    $.ajax({" & vbCrLf &
                "                        type: ""POST""," & vbCrLf &
                "                        url: ""../WSPaciente.asmx/PacienteActualizar""," & vbCrLf &
                "                        data: JSON.stringify({ idpaciente: codigopaciente, nombre: nombre, apellido: apellido, estado: estado, direccion: direccion, telefono: telefono, edad: edad, fechanacimiento: fechanacimiento, ocupacion: ocupacion, nacionalidad: nacionalidad.value, datosextras: datosextras, correo: correo, nhijos: nhijos, operaciones: operaciones, recomendado: recomendado, genero: genero, foto: foto, idempresa: idempresa })," & vbCrLf &
                "                        contentType: ""application/json; charset=utf-8""," & vbCrLf &
                "                        dataType: ""json""," & vbCrLf &
                "                        success: actualizasi," & vbCrLf &
                "                        error: actualizano" & vbCrLf &
                "                    });" & vbCrLf &
                "                }" & vbCrLf &
                "            });" & vbCrLf & vbCrLf &
                "            function actualizasi(msg) {" & vbCrLf &
                "                $.each(msg.d, function () {" & vbCrLf &
                "                    var mensaje = this.mensaje;" & vbCrLf &
                "                    if (mensaje.substring(0, 5) == ""ERROR"")" & vbCrLf &
                "                        mensajeadvertencia(mensaje);" & vbCrLf &
                "                    else {" & vbCrLf &
                "                        mensajecorrecto(mensaje);" & vbCrLf &
                "                        document.getElementById(""formulario"").reset();" & vbCrLf &
                "                        document.getElementById('txtnombre').focus();" & vbCrLf &
                "                        inicializa();" & vbCrLf &
                "                    }" & vbCrLf &
                "                });" & vbCrLf &
                "            }" & vbCrLf & vbCrLf &
                "            function actualizano(msg) {" & vbCrLf &
                "                mensajeerror(msg.responseText);" & vbCrLf &
                "            }" & vbCrLf & vbCrLf &
                "            //BOTON ELIMINAR LA EMPRESA SELECCIONADA" & vbCrLf &
                "            $('#btneliminar').click(function () {" & vbCrLf &
                "                if (codigopaciente == """")" & vbCrLf &
                "                    mensajeadvertencia(""No ha seleccionado un paciente"");" & vbCrLf &
                "                else {" & vbCrLf &
                "                    Sexy.confirm('<h1>Advertencia</h1><p>¿Deseas Eliminar el registro seleccionado?</p><p>Pulsa ""Ok"" para continuar, o pulsa ""Cancelar"" para salir.</p>', { onComplete:" & vbCrLf &
                "                  function (returnvalue) {" & vbCrLf &
                "                      if (returnvalue) {" & vbCrLf & vbCrLf &
                "                          $.ajax({" & vbCrLf &
                "                              type: ""POST""," & vbCrLf &
                "                              url: ""../WSPaciente.asmx/PacienteEliminar""," & vbCrLf &
                "                              data: '{idpaciente: ""' + codigopaciente + '""}'," & vbCrLf &
                "                              contentType: ""application/json; charset=utf-8""," & vbCrLf &
                "                              dataType: ""json""," & vbCrLf &
                "                              success: eliminasi," & vbCrLf &
                "                              error: eliminano" & vbCrLf &
                "                          });" & vbCrLf &
                "                      }" & vbCrLf &
                "                  }" & vbCrLf &
                "                    });" & vbCrLf &
                "                }" & vbCrLf &
                "            });" & vbCrLf & vbCrLf &
                "            function eliminasi(msg) { var mensaje = msg.d;" & vbCrLf & vbCrLf &
                "                if (mensaje.substring(0, 5) == ""ERROR"") {" & vbCrLf &
                "                    mensajeadvertencia(mensaje);" & vbCrLf &
                "                }" & vbCrLf &
                "                else {" & vbCrLf &
                "                    mensajecorrecto(""Dato eliminado correctamente"");" & vbCrLf &
                "                    document.getElementById('formulario').reset();" & vbCrLf &
                "                    inicializa();" & vbCrLf &
                "                }" & vbCrLf &
                "            }" & vbCrLf & vbCrLf &
                "            function eliminano(msg) {" & vbCrLf &
                "                //Sexy.error(""<h1>Control Medico Web</h1><p>"" + msg.responseText + ""</p>"");" & vbCrLf &
                "                mensajeerror(msg.responseText);" & vbCrLf &
                "            }" & vbCrLf & vbCrLf &
                "            //BOTON CANCELAR OPERACION ACTUALIZAR O ELIMINAR" & vbCrLf &
                "            $('#btncancelar').click(function () {" & vbCrLf &
                "                inicializa();" & vbCrLf &
                "            });" & vbCrLf & vbCrLf &
                "            //BOTON CANCELAR OPERACION ACTUALIZAR O ELIMINAR        " & vbCrLf &
                "            $('#btncita').click(function () {" & vbCrLf &
                "                crearCita();" & vbCrLf &
                "            });" & vbCrLf & vbCrLf &
                "            $('#mostrarpaciente').click(function () {" & vbCrLf &
                "                $(""#divpaciente"").fadeIn(750);" & vbCrLf &
                "                $(""#divbusqueda"").fadeIn(750);" & vbCrLf &
                "                document.getElementById('divdespacho').style.display = 'none';" & vbCrLf &
                "                document.getElementById('divdespachocompleto').style.display = 'none';" & vbCrLf & vbCrLf &
                "            });" & vbCrLf & vbCrLf &
                "            $('#btnficha').click(function () {" & vbCrLf &
                "                mostrarFicha();" & vbCrLf &
                "            });" & vbCrLf & vbCrLf &
                "            $('#btndatosactualizados').click(function () {" & vbCrLf &
                "                $.ajax({" & vbCrLf &
                "                    type: ""POST""," & vbCrLf &
                "                    url: ""../WSPaciente.asmx/mostrarUltimosDatosActualizados""," & vbCrLf &
                "                    data: '{}'," & vbCrLf &
                "                    contentType: ""application/json; charset=utf-8""," & vbCrLf &
                "                    dataType: ""json""," & vbCrLf &
                "                    success: function (msg) {" & vbCrLf &
                "                        console.log(msg.d);" & vbCrLf &
                "                        mostrarmodal('datosactualizados');" & vbCrLf &
                "                        $('#cp1').text(msg.d.codigopaciente);" & vbCrLf &
                "                        $('#cp2').text(msg.d.nombrepaciente + "" "" + msg.d.apellidopaciente);" & vbCrLf &
                "                        $('#cp3').text(msg.d.direccionpaciente);" & vbCrLf &
                "                        $('#cp4').text(msg.d.fechacreacionpaciente);" & vbCrLf & vbCrLf &
                "                        $('#Td1').text(msg.d.codigopacientereceta);" & vbCrLf &
                "                        $('#Td2').text(msg.d.nombrepacientereceta + "" "" + msg.d.apellidopacientereceta);" & vbCrLf &
                "                        $('#Td3').text(msg.d.direccionpacientereceta);" & vbCrLf &
                "                        $('#Td4').text(msg.d.codigoreceta);" & vbCrLf &
                "                        " & vbCrLf &
                "                        $('#Td6').text(msg.d.fechareceta);" & vbCrLf &
                "                        " & vbCrLf & vbCrLf &
                "                    }," & vbCrLf &
                "                    error: function (msg) { mensajeerror(msg.responseText); }" & vbCrLf &
                "                });" & vbCrLf &
                "            });" & vbCrLf & vbCrLf & vbCrLf &
                "            $('#mostrardespacho').click(function () {" & vbCrLf &
                "                $(""#divdespacho"").fadeIn(750);" & vbCrLf &
                "                document.getElementById('divpaciente').style.display = 'none';" & vbCrLf &
                "                document.getElementById('divbusqueda').style.display = 'none';" & vbCrLf &
                "                document.getElementById('divdespachocompleto').style.display = 'none';" & vbCrLf &
                "                document.getElementById('idpacienteactivo').value = '';" & vbCrLf &
                "                document.getElementById('pacienteactivo').innerHTML = '';" & vbCrLf & vbCrLf &
                "                despacharpacientes();" & vbCrLf &
                "            });" & vbCrLf & vbCrLf &
                "            $('#mostrardespachocompleto').click(function () {" & vbCrLf &
                "                $(""#divdespachocompleto"").fadeIn(750);" & vbCrLf &
                "                document.getElementById('divpaciente').style.display = 'none';" & vbCrLf &
                "                document.getElementById('divbusqueda').style.display = 'none';" & vbCrLf &
                "                document.getElementById('divdespacho').style.display = 'none';" & vbCrLf &
                "                creapacientesenespera();" & vbCrLf &
                "                //despacharpacientes();" & vbCrLf &
                "            });" & vbCrLf & vbCrLf & vbCrLf &
                "            //FIN DOCUMENT READY" & vbCrLf &
                "        });" & vbCrLf & vbCrLf & vbCrLf &
                "        function crearCita() {" & vbCrLf &
                "            console.log(""creando la cita"");" & vbCrLf &
                "            if (codigopaciente == """")" & vbCrLf &
                "                mensajeadvertencia(""No ha seleccionado un paciente"");" & vbCrLf &
                "            else" & vbCrLf &
                "                $.ajax({" & vbCrLf &
                "                    type: ""POST""," & vbCrLf &
                "                    url: ""../WSPaciente.asmx/PacienteGuardarCita""," & vbCrLf &
                "                    data: '{idpaciente: ""' + codigopaciente + '"",iddoctor: ""' + document.getElementById('dropmedico').value + '""}'," & vbCrLf &
                "                    contentType: ""application/json; charset=utf-8""," & vbCrLf &
                "                    dataType: ""json""," & vbCrLf &
                "                    success: function (msg) {" & vbCrLf &
                "                        $.each(msg.d, function () {" & vbCrLf &
                "                            var resultado = this.mensaje;" & vbCrLf &
                "                            if (resultado.substring(0, 5) == ""ERROR"")" & vbCrLf &
                "                                mensajeadvertencia(resultado);" & vbCrLf &
                "                            else {" & vbCrLf &
                "                                document.getElementById('txtbusqueda').value = """";" & vbCrLf &
                "                                mensajecorrectopermanente(resultado + "". Codigo de paciente "" + codigopaciente);" & vbCrLf &
                "                                document.getElementById('txtbusqueda').focus();" & vbCrLf &
                "                            }" & vbCrLf &
                "                        });" & vbCrLf &
                "                    }," & vbCrLf &
                "                    error: function (msg) { mensajeerror(msg.responseText); }" & vbCrLf &
                "                });" & vbCrLf &
                "        }" & vbCrLf & vbCrLf &
                "        function crearcitasi(msg) {" & vbCrLf &
                "            $.each(msg.d, function () {" & vbCrLf &
                "                var resultado = this.mensaje;" & vbCrLf &
                "                if (resultado.substring(0, 5) == ""ERROR"")" & vbCrLf &
                "                    mensajeadvertencia(resultado);" & vbCrLf &
                "                else {" & vbCrLf &
                "                    document.getElementById('txtbusqueda').value = """";" & vbCrLf &
                "                    mensajecorrecto(resultado);" & vbCrLf &
                "                    document.getElementById('txtbusqueda').focus();" & vbCrLf &
                "                }" & vbCrLf &
                "            });" & vbCrLf &
                "        }" & vbCrLf &
                "        function crearcitano(msg) {" & vbCrLf &
                "            mensajeerror(msg.responseText);" & vbCrLf &
                "        }" & vbCrLf & vbCrLf & vbCrLf &
                "        //THE FUNCTIONS" & vbCrLf & vbCrLf &
                "        function close_modal() {" & vbCrLf & vbCrLf &
                "            //hide the mask" & vbCrLf &
                "            $('#mask').fadeOut(500);" & vbCrLf & vbCrLf &
                "            //hide modal window(s)" & vbCrLf &
                "            $('.modal_window').fadeOut(500);" & vbCrLf &
                "            document.getElementById('txtbusqueda').focus();" & vbCrLf & vbCrLf &
                "        }" & vbCrLf &
                "        function show_modal(modal_id) {" & vbCrLf & vbCrLf &
                "            //get the height and width of the page" & vbCrLf &
                "            var window_width = $(window).width();" & vbCrLf &
                "            var window_height = $(window).height();" & vbCrLf &
                "            //vertical and horizontal centering of modal window(s)" & vbCrLf &
                "            /*we will use each function so if we have more then 1 " & vbCrLf &
                "            modal window we center them all*/" & vbCrLf &
                "            $('.modal_window').each(function () {" & vbCrLf &
                "                //get the height and width of the modal" & vbCrLf &
                "                var modal_height = $(this).outerHeight();" & vbCrLf &
                "                var modal_width = $(this).outerWidth();" & vbCrLf &
                "                //calculate top and left offset needed for centering" & vbCrLf &
                "                var top = (window_height - modal_height) / 2;" & vbCrLf &
                "                var left = (window_width - modal_width) / 2;" & vbCrLf &
                "                //apply new top and left css values " & vbCrLf &
                "                $(this).css({ 'top': top, 'left': left });" & vbCrLf & vbCrLf &
                "            });" & vbCrLf & vbCrLf &
                "            //set display to block and opacity to 0 so we can use fadeTo" & vbCrLf &
                "            $('#mask').css({ 'display': 'block', opacity: 0 });" & vbCrLf & vbCrLf &
                "            //fade in the mask to opacity 0.8 " & vbCrLf &
                "            $('#mask').fadeTo(500, 0.5);" & vbCrLf & vbCrLf &
                "            //show the modal window" & vbCrLf &
                "            $('#' + modal_id).fadeIn(500);" & vbCrLf & vbCrLf &
                "        }" & vbCrLf & vbCrLf &
                "        function establecefoto() {" & vbCrLf &
                "            //get the id of the modal window stored in the name of the activating element" & vbCrLf &
                "            //alert(document.getElementById('hidpaciente').value);" & vbCrLf &
                "            var modal_id = 'modal_window';" & vbCrLf &
                "            if (document.getElementById('hidpaciente').value == """") {" & vbCrLf &
                "                //Sexy.error(""<h1>Control Medico Web</h1><br/><p> No se ha buscado algun paciente </p>"");" & vbCrLf &
                "                mensajeadvertencia(""No se ha buscado algun paciente"");" & vbCrLf &
                "            }" & vbCrLf &
                "            else {" & vbCrLf &
                "                //use the function to show it" & vbCrLf &
                "                show_modal(modal_id);" & vbCrLf &
                "                //mostrarmodal(modal_id);" & vbCrLf &
                "            }" & vbCrLf & vbCrLf &
                "        }" & vbCrLf & vbCrLf &
                "        function cerrarmodalSencillo(control) {" & vbCrLf &
                "            $.fancybox.close(""#"" + control)" & vbCrLf &
                "        }" & vbCrLf & vbCrLf &
                "        function cerrarmodal() {" & vbCrLf & vbCrLf &
                "            //use the function to close it" & vbCrLf &
                "            close_modal();" & vbCrLf & vbCrLf &
                "            document.getElementById('btngrabarfoto').style.display = '';" & vbCrLf &
                "            document.getElementById('btncancelarfoto').style.display = 'none';" & vbCrLf &
                "            document.getElementById('btnenviarfoto').style.display = 'none';" & vbCrLf &
                "        }" & vbCrLf & vbCrLf &
                "        function determinaTipoBusqueda() {" & vbCrLf &
                "            var opcionBusqueda = 0;" & vbCrLf & vbCrLf &
                "            if ($(""#optCodigo"").is(':checked')) opcionBusqueda = 1;" & vbCrLf &
                "            if ($(""#optNombre"").is(':checked')) opcionBusqueda = 2;" & vbCrLf &
                "            if ($(""#optApellido"").is(':checked')) opcionBusqueda = 3;" & vbCrLf &
                "            return opcionBusqueda;" & vbCrLf &
                "        }" & vbCrLf & vbCrLf &
                "        function mostrarFicha() {" & vbCrLf &
                "            var idpaciente = document.getElementById('hidpaciente');" & vbCrLf &
                "            var busqueda = document.getElementById('txtbusqueda');" & vbCrLf &
                "            if (!idpaciente.value) {" & vbCrLf &
                "                mensajeadvertencia(""Al parecer no hay un paciente seleccionado"");" & vbCrLf &
                "            } else {" & vbCrLf &
                "            $.ajax({" & vbCrLf &
                "                type: ""POST""," & vbCrLf &
                "                url: ""../WSConsultamedica.asmx/fichaPaciente""," & vbCrLf &
                "                data: ""{'idPaciente':"" + idpaciente.value + ""}""," & vbCrLf &
                "                contentType: ""application/json; charset=utf-8""," & vbCrLf &
                "                dataType: ""json""," & vbCrLf &
                "                success: function (msg) {" & vbCrLf &
                "                    if (msg.d.substring(0, 5) == ""ERROR"")" & vbCrLf &
                "                        mensajeerror(msg.d);" & vbCrLf &
                "                    else {" & vbCrLf &
                "                        busqueda.value = """";" & vbCrLf &
                "                        idpaciente.value = """";" & vbCrLf &
                "                        codigopaciente = """";" & vbCrLf &
                "                        abremodal(msg.d);" & vbCrLf &
                "                    }" & vbCrLf & vbCrLf &
                "                }," & vbCrLf &
                "                error: function (msg) {" & vbCrLf &
                "                    mensajeerror(msg.responseText);" & vbCrLf &
                "                }" & vbCrLf &
                "            });" & vbCrLf &
                "            }" & vbCrLf &
                "    }" & vbCrLf & vbCrLf &
                "    function creapacientesenespera() {" & vbCrLf &
                "        var cadenabusqueda = '';" & vbCrLf &
                "        $.ajax({" & vbCrLf &
                "            type: ""POST""," & vbCrLf &
                "            url: ""../WSConsultamedica.asmx/ConsultaCreaPacientesTodos""," & vbCrLf &
                "            data: '{cadenabusqueda:""' + cadenabusqueda + '"",usuario: ""' + document.getElementById('usuario').innerHTML + '""}'," & vbCrLf &
                "            contentType: ""application/json; charset=utf-8""," & vbCrLf &
                "            dataType: ""json""," & vbCrLf &
                "            success: creapacientessi," & vbCrLf &
                "            error: creapacientesno" & vbCrLf &
                "        });" & vbCrLf &
                "    }" & vbCrLf & vbCrLf &
                "    function creapacientessi(msg) {" & vbCrLf &
                "        $(""#divpacientesdespachocompleto"").html("""");" & vbCrLf &
                "        var html = '';" & vbCrLf &
                "        var n = 0;" & vbCrLf &
                "        $.each(msg.d, function () {" & vbCrLf &
                "            html += '<input type=""button"" value=""' + codificarhtml(this.nombrepaciente) + '"" id=""' + codificarhtml(this.idpaciente) + '"" class=""stylefacecompleto""/>';" & vbCrLf &
                "            n++;" & vbCrLf &
                "        });" & vbCrLf &
                "        $(""#divpacientesdespachocompleto"").append(html);" & vbCrLf &
                "        document.getElementById('lblnumeropacientes').innerHTML = n;" & vbCrLf &
                "    }" & vbCrLf & vbCrLf &
                "    function creapacientesno(msg) { mensajeerror(msg.responseText); }" & vbCrLf & vbCrLf &
                "    $(function () {" & vbCrLf &
                "        $(""#txtbusquedatratamiento"").autocomplete({" & vbCrLf &
                "            autoFocus: true," & vbCrLf &
                "            source: function (request, response) {" & vbCrLf &
                "                $.ajax({" & vbCrLf &
                "                    url: ""../WSConsultamedica.asmx/ConsultaTratamiento""," & vbCrLf &
                "                    data: JSON.stringify({ busqueda: request.term, opcion: 1 })," & vbCrLf &
                "                    dataType: ""json""," & vbCrLf &
                "                    type: ""POST""," & vbCrLf &
                "                    contentType: ""application/json; charset=utf-8""," & vbCrLf &
                "                    dataFilter: function (data) { return data; }," & vbCrLf &
                "                    success: function (data) {" & vbCrLf &
                "                        response($.map(data.d, function (item) {" & vbCrLf &
                "                            return {" & vbCrLf &
                "                                value: item.idtratamiento" & vbCrLf &
                "                            }" & vbCrLf &
                "                        }))" & vbCrLf &
                "                    }," & vbCrLf &
                "                    error: function (XMLHttpRequest, textStatus, errorThrown) {" & vbCrLf &
                "                        alert(textStatus);" & vbCrLf &
                "                    }" & vbCrLf &
                "                });" & vbCrLf &
                "            }," & vbCrLf &
                "            minLength: 2," & vbCrLf &
                "            select: seleccionaTratamiento" & vbCrLf &
                "        });" & vbCrLf & vbCrLf &
                "        $(""#txtbusquedamedicamento"").autocomplete({" & vbCrLf &
                "            autoFocus: true," & vbCrLf &
                "            source: function (request, response) {" & vbCrLf &
                "                $.ajax({" & vbCrLf &
                "                    url: ""../WSConsultamedica.asmx/ConsultaTratamiento""," & vbCrLf &
                "                    data: JSON.stringify({ busqueda: request.term, opcion: 2 })," & vbCrLf &
                "                    dataType: ""json""," & vbCrLf &
                "                    type: ""POST""," & vbCrLf &
                "                    contentType: ""application/json; charset=utf-8""," & vbCrLf &
                "                    dataFilter: function (data) { return data; }," & vbCrLf &
                "                    success: function (data) {" & vbCrLf &
                "                        response($.map(data.d, function (item) {" & vbCrLf &
                "                            return {" & vbCrLf &
                "                                value: item.idtratamiento," & vbCrLf &
                "                                existencia: item.existencia" & vbCrLf &
                "                            }" & vbCrLf &
                "                        }))" & vbCrLf &
                "                    }," & vbCrLf &
                "                    error: function (XMLHttpRequest, textStatus, errorThrown) {" & vbCrLf &
                "                        alert(textStatus);" & vbCrLf &
                "                    }" & vbCrLf &
                "                });" & vbCrLf &
                "            }," & vbCrLf &
                "            minLength: 2," & vbCrLf &
                "            select: seleccionaMedicamento" & vbCrLf &
                "        });" & vbCrLf & vbCrLf &
                "    //SINTOMAS" & vbCrLf &
                "        $(""#txtbusquedasintoma"").autocomplete({" & vbCrLf &
                "            autoFocus: true," & vbCrLf &
                "            source: function (request, response) {" & vbCrLf &
                "                $.ajax({" & vbCrLf &
                "                    url: ""../WSConsultamedica.asmx/ConsultaSintoma""," & vbCrLf &
                "                    data: JSON.stringify({ busqueda: request.term })," & vbCrLf &
                "                    dataType: ""json""," & vbCrLf &
                "                    type: ""POST""," & vbCrLf &
                "                    contentType: ""application/json; charset=utf-8""," & vbCrLf &
                "                    dataFilter: function (data) { return data; }," & vbCrLf &
                "                    success: function (data) {" & vbCrLf &
                "                        response($.map(data.d, function (item) {" & vbCrLf &
                "                            return {" & vbCrLf &
                "                                value: item.nombre," & vbCrLf &
                "                                codigo: item.idsintoma" & vbCrLf &
                "                            }" & vbCrLf &
                "                        }))" & vbCrLf &
                "                    }," & vbCrLf &
                "                    error: function (XMLHttpRequest, textStatus, errorThrown) {" & vbCrLf &
                "                        alert(textStatus);" & vbCrLf &
                "                    }" & vbCrLf &
                "                });" & vbCrLf &
                "            }," & vbCrLf &
                "            minLength: 2," & vbCrLf &
                "            select: seleccionaSintoma" & vbCrLf &
                "        });" & vbCrLf & vbCrLf &
                "    });" & vbCrLf & vbCrLf & vbCrLf &
                "    function seleccionaTratamiento(event, ui) {" & vbCrLf &
                "        var idtratamiento = ui.item.value;" & vbCrLf &
                "        setTimeout('document.getElementById(""txtbusquedatratamiento"").value="""";', 100);" & vbCrLf &
                "        var observaciones = document.getElementById('txttratamientoobservaciones');" & vbCrLf &
                "        var existe = existeelemento('detalleindicacionesagregados', idtratamiento);" & vbCrLf & vbCrLf &
                "        if (existe == false) {" & vbCrLf &
                "            var html = '';" & vbCrLf &
                "            html += '<tr id=""filaindicacion' + filasindicaciones + '"">' +" & vbCrLf &
                "                            '<td id=""obsindicacion' + filasindicaciones + '"" style=""display:none;"">'+ codificarhtml(observaciones.value) +'</td>' +" & vbCrLf &
                "   " & vbTab & vbTab & vbTab & vbTab & vbTab & "        '<td><img id=""indiobs' + filasindicaciones + '"" src=""../images/icn_new_article.png"" onclick=""agregarobservaciones(this.id);"" style=""cursor:pointer;"" title=""Agregar observaciones""/></td>' +" & vbCrLf &
                "    " & vbTab & vbTab & vbTab & vbTab & "        '<td style=""color:Green;font-weight:bolder;"">' + codificarhtml(idtratamiento) + '</td>' +" & vbCrLf &
                "    " & vbTab & vbTab & vbTab & vbTab & "        '<td><img id=""indi' + filasindicaciones + '"" onclick=""eliminafilaindicaciones(this.id);"" style=""cursor:pointer;"" src=""../images/icn_trash.png"" title=""Eliminar""/></td>' +" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "       '</tr>';" & vbCrLf &
                "            $(""#detalleindicacionesagregados"").append(html);" & vbCrLf &
                "            filasindicaciones++;" & vbCrLf &
                "            observaciones.value = """";" & vbCrLf &
                "        }" & vbCrLf &
                "    }" & vbCrLf & vbCrLf &
                "    function seleccionaMedicamento(event, ui) {" & vbCrLf &
                "        var existencia = ui.item.existencia;" & vbCrLf &
                "        console.log(existencia);" & vbCrLf &
                "        var estilo = (existencia > 0) ? 'style=""color:Green;font-weight:bolder;""' : 'style=""color:red;font-weight:bolder;""'; " & vbCrLf &
                "                " & vbCrLf &
                "        var idtratamiento = ui.item.value;" & vbCrLf &
                "        setTimeout('document.getElementById(""txtbusquedamedicamento"").value="""";', 100);" & vbCrLf &
                "        var existe = existeelemento('detallemedicamentosagregados', idtratamiento);" & vbCrLf &
                "        var observaciones = document.getElementById('txtmedicamentoobservaciones');" & vbCrLf &
                "        if (existe == false) {" & vbCrLf &
                "            var html = '';" & vbCrLf &
                "            html += '<tr id=""filamedicamento' + filasmedicamentos + '"">' +" & vbCrLf &
                "                            '<td id=""obsmedicamento' + filasmedicamentos + '"" style=""display:none;"">'+codificarhtml(observaciones.value)+'</td>' +" & vbCrLf &
                "   " & vbTab & vbTab & vbTab & vbTab & vbTab & "        '<td><img id=""mediobs' + filasmedicamentos + '"" src=""../images/icn_new_article.png"" onclick=""agregarobservaciones(this.id);"" style=""cursor:pointer;"" title=""Agregar observaciones""/></td>' +" & vbCrLf &
                "    " & vbTab & vbTab & vbTab & vbTab & "        '<td '+ estilo+'>' + codificarhtml(idtratamiento) + '</td>' +" & vbCrLf &
                "    " & vbTab & vbTab & vbTab & vbTab & "        '<td><img id=""medi' + filasmedicamentos + '"" onclick=""eliminafilamedicamentos(this.id);"" src=""../images/icn_trash.png"" style=""cursor:pointer;"" title=""Eliminar""/></td>' +" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "       '</tr>';" & vbCrLf &
                "            $(""#detallemedicamentosagregados"").append(html);" & vbCrLf &
                "            filasmedicamentos++;" & vbCrLf &
                "            observaciones.value="""";" & vbCrLf &
                "        }" & vbCrLf &
                "    }" & vbCrLf & vbCrLf &
                "    function seleccionaSintoma(event, ui) {" & vbCrLf &
                "        var idsintoma = ui.item.codigo;" & vbCrLf &
                "        setTimeout('document.getElementById(""txtbusquedasintoma"").value="""";', 100);" & vbCrLf &
                "        var existe = existeelemento('detallesintomasagregados', idsintoma);" & vbCrLf &
                "        var observaciones = document.getElementById('txtsintomaobservaciones');" & vbCrLf &
                "        if (existe == false) {" & vbCrLf &
                "            var html = '';" & vbCrLf &
                "            html += '<tr id=""filasintoma' + filassintomas + '"">' +" & vbCrLf &
                "                            '<td id=""obssintoma' + filassintomas + '"" style=""display:none;"">'+ codificarhtml(observaciones.value) +'</td>' +" & vbCrLf &
                "   " & vbTab & vbTab & vbTab & vbTab & vbTab & "        '<td><img id=""sintobs' + filassintomas + '"" src=""../images/icn_new_article.png"" onclick=""agregarobservaciones(this.id);"" style=""cursor:pointer;"" title=""Agregar observaciones""/></td>' +" & vbCrLf &
                "    " & vbTab & vbTab & vbTab & vbTab & "        '<td style=""display:none;"">' + codificarhtml(idsintoma) + '</td>' +" & vbCrLf &
                "                            '<td style=""color:Green;font-weight:bolder;"">' + codificarhtml(ui.item.value) + '</td>' +" & vbCrLf &
                "    " & vbTab & vbTab & vbTab & vbTab & "        '<td><img id=""indi' + filassintomas + '"" onclick=""eliminafilasintomas(this.id);"" src=""../images/icn_trash.png"" style=""cursor:pointer;"" title=""Eliminar""/></td>' +" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "       '</tr>';" & vbCrLf &
                "            $(""#detallesintomasagregados"").append(html);" & vbCrLf &
                "            filassintomas++;" & vbCrLf &
                "            observaciones.value=""""" & vbCrLf &
                "        }" & vbCrLf &
                "    }" & vbCrLf & vbCrLf &
                "    function existeelemento(tabla, valor) {" & vbCrLf &
                "        var control = false;" & vbCrLf &
                "        $('#' + tabla + ' tr').each(function (index) {" & vbCrLf &
                "            $(this).children(""td"").each(function (index2) {" & vbCrLf &
                "                switch (index2) {" & vbCrLf &
                "                    case 2:" & vbCrLf &
                "                        if (valor == $(this).text()) {" & vbCrLf & vbCrLf &
                "                            control = true;" & vbCrLf &
                "                            console.log(""valor control "" + control);" & vbCrLf &
                "                            return false;" & vbCrLf &
                "                            break;" & vbCrLf &
                "                        }" & vbCrLf &
                "                }" & vbCrLf &
                "            });" & vbCrLf &
                "        });" & vbCrLf &
                "        return control;" & vbCrLf &
                "    }" & vbCrLf & vbCrLf &
                "    function eliminafilasintomas(control) {" & vbCrLf &
                "        console.log(control);" & vbCrLf &
                "        var correlativo = control.substring(4, control.length);" & vbCrLf &
                "        console.log(""correlativo "" + correlativo);" & vbCrLf &
                "        jqRow = $(""#filasintoma"" + correlativo);" & vbCrLf &
                "        jqRow.fadeOut(""slow"", function () {" & vbCrLf &
                "            jqRow.remove();" & vbCrLf & vbCrLf &
                "        });" & vbCrLf &
                "    }" & vbCrLf & vbCrLf &
                "    function eliminafilaindicaciones(control) {" & vbCrLf &
                "        console.log(control);" & vbCrLf &
                "        var correlativo = control.substring(4, control.length);" & vbCrLf &
                "        console.log(""correlativo "" + correlativo);" & vbCrLf &
                "        jqRow = $(""#filaindicacion"" + correlativo);" & vbCrLf &
                "        jqRow.fadeOut(""slow"", function () {" & vbCrLf &
                "            jqRow.remove();" & vbCrLf & vbCrLf &
                "        });" & vbCrLf &
                "    }" & vbCrLf & vbCrLf &
                "    function eliminafilamedicamentos(control) {" & vbCrLf &
                "        console.log(control);" & vbCrLf &
                "        var correlativo = control.substring(4, control.length);" & vbCrLf &
                "        console.log(""correlativo "" + correlativo);" & vbCrLf &
                "        jqRow = $(""#filamedicamento"" + correlativo);" & vbCrLf &
                "        jqRow.fadeOut(""slow"", function () {" & vbCrLf &
                "            jqRow.remove();" & vbCrLf & vbCrLf &
                "        });" & vbCrLf &
                "    }" & vbCrLf & vbCrLf &
                "    function agregarobservaciones(control) {" & vbCrLf &
                "        console.log(control);" & vbCrLf &
                "        mostrarmodal(""divagregarobservaciones"");" & vbCrLf &
                "        var correlativo = control.substring(7, control.length);" & vbCrLf &
                "        var objeto = control.substring(0, 7);" & vbCrLf &
                "        document.getElementById('hobservaciones').value = control;" & vbCrLf &
                "        console.log(objeto);" & vbCrLf &
                "        console.log(correlativo);" & vbCrLf &
                "        var origen = '';" & vbCrLf &
                "        if (objeto == ""sintobs"")" & vbCrLf &
                "            origen = 'obssintoma' + correlativo" & vbCrLf &
                "        else if (objeto == ""indiobs"")" & vbCrLf &
                "            origen = 'obsindicacion' + correlativo" & vbCrLf &
                "        else if (objeto == ""mediobs"")" & vbCrLf &
                "            origen = 'obsmedicamento' + correlativo" & vbCrLf & vbCrLf &
                "        var observacion = document.getElementById('txtobservacion');" & vbCrLf &
                "        observacion.value = """";" & vbCrLf &
                "        observacion.value = $(document.getElementById(origen)).text();" & vbCrLf &
                "        observacion.focus();" & vbCrLf &
                "    }" & vbCrLf & vbCrLf &
                "    function recorte (myString)" & vbCrLf &
                "    {" & vbCrLf &
                "        return myString.replace(/^\s+/g,'').replace(/\s+$/g,'')" & vbCrLf &
                "    }" & vbCrLf & vbCrLf &
                "    function codificarhtml(texto) {" & vbCrLf &
                "        return String(texto).replace(/&/g, '&amp;').replace(/</g, '&lt;').replace(/>/g, '&gt;').replace(/""/g, '&quot;').replace(/'/g, '&#39;');" & vbCrLf &
                "    }" & vbCrLf & vbCrLf &
                "    " & vbCrLf &
                "    function agradecimiento() {" & vbCrLf &
                "        var check=document.getElementById('chkfactura');" & vbCrLf &
                "        if (check.checked == true) {" & vbCrLf &
                "            var nombreCliente = document.getElementById('txtnombrefactura');" & vbCrLf &
                "            var texto = nombreCliente.value + "", muchas gracias por su visita, esperamos que regrese pronto"";" & vbCrLf &
                "            var url = 'http://translate.google.com/translate_tts?tl=es&q=' + texto;" & vbCrLf &
                "            window.frames['marcooculto'].location.replace(url);" & vbCrLf &
                "            check.checked = false;" & vbCrLf &
                "            nombreCliente.value = """";" & vbCrLf &
                "          //  console.log(""no mas vos"");" & vbCrLf &
                "        }" & vbCrLf &
                "    }" & vbCrLf & vbCrLf &
                "</script>" & vbCrLf & vbCrLf &
                "</head>" & vbCrLf &
                "<body>" & vbCrLf & vbCrLf &
                vbTab & "<header id=""header"">" & vbCrLf &
                vbTab & vbTab & "<hgroup>" & vbCrLf &
                vbTab & vbTab & vbTab & "<h1 class=""site_title""><a href=""menu.aspx"">CLINICA DEMO Online</a></h1>" & vbCrLf &
                vbTab & vbTab & vbTab & "<h2 class=""section_title"">CLINICA DEMO</h2><div class=""btn_view_site""><!--<a href=""http://www.medialoot.com"">View Site</a>--></div>" & vbCrLf &
                vbTab & vbTab & "</hgroup>" & vbCrLf &
                vbTab & "</header> <!-- end of header bar -->" & vbCrLf &
                vbTab & vbCrLf &
                vbTab & "<section id=""secondary_bar"">" & vbCrLf &
                vbTab & vbTab & "<div class=""user"">" & vbCrLf &
                vbTab & vbTab & vbTab & "<p>Usuario Conectado: ")
            ' Hands this literal to the tracing helper. When no helper was found, this does
            ' nothing.
            Me.__PageInspector_SetTraceData(New Object() {literal, Nothing, 201, 70946, True})
            ' Returned to __BuildControlTree, which adds it first. Its script talks to the .asmx
            ' services and the page method through JSON POSTs, and each success handler reads the
            ' reply's d member. Where d is a string, a first five characters of ERROR marks a
            ' failure. Otherwise the string from ConfirmarReceta, RecetaGuardarCompleta or
            ' fichaPaciente is opened by abremodal as a fancyBox iframe address. Replies that are
            ' lists (save, update, appointment) carry a mensaje field in each item, tested the
            ' same way, so a reply holding several items raises one message per item.
            Return literal
        End Function

        ''' <summary>
        ''' Looks up a tracing method by name. Type.GetType is called with throwOnError False, so a
        ''' missing assembly gives Nothing instead of an exception and the page builds the same way
        ''' either way.
        ''' </summary>
        Private Shared Function __PageInspector_LoadHelper(ByVal helperName As String) As System.Reflection.MethodInfo
            ' The name is assembly-qualified down to the public key token, so only that exact
            ' tracing assembly can satisfy it. The last argument, ignoreCase False, makes the type
            ' name match case-sensitively. Both failure cases, assembly absent or type absent from
            ' it, come back as Nothing instead of throwing.
            Dim helperType As System.Type = System.Type.GetType("Microsoft.VisualStudio.Web.PageInspector.Runtime.WebForms.TraceHelpers, Microsoft.VisualStudio.Web.PageInspector.Tracing, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", False, False)
            ' Only a type that was found is searched for the method. Calling GetMethod on Nothing
            ' would throw inside the shared field initializer, which surfaces as a
            ' TypeInitializationException and makes the page type unusable.
            If helperType IsNot Nothing Then
                ' GetMethod also returns Nothing when the type lacks that method, which again
                ' makes tracing a no-op.
                Return helperType.GetMethod(helperName)
            Else
                ' This Nothing lands in __PageInspector_SetTraceDataMethod. From then on, every
                ' trace call made by the builders is skipped for the life of the application
                ' domain, because the lookup runs only once, in the shared initializer.
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Every builder reports its control here. The guard keeps the call optional: without the
        ''' helper, the page builds and renders unchanged.
        ''' </summary>
        Private Sub __PageInspector_SetTraceData(ByVal parameters() As Object)
            ' The field is set once and never changes, so this check gives the same answer on
            ' every request. When the helper exists, Invoke passes the array as the method's
            ' arguments, so each builder's five-element array must fit the helper's signature. An
            ' exception thrown inside the helper reaches the calling builder wrapped in
            ' TargetInvocationException, and nothing here catches it, so the tree build stops.
            If __PageInspector_SetTraceDataMethod IsNot Nothing Then
                ' The target is Nothing because the helper method is Shared.
                __PageInspector_SetTraceDataMethod.Invoke(Nothing, parameters)
            End If
        End Sub

        ''' <summary>
        ''' Builds the usuario label that shows the signed-in user. The script reads it by id.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlusuario() As Label
            ' A Label with no associated control renders as a span. With the ID and style set
            ' below, the output is a span with id usuario. The script reads its innerHTML, not a
            ' form value, so only what the label renders matters on the browser side.
            Dim label As Label = New Label()
            ' Assigned before any other setup so the inherited usuario field refers to this exact
            ' instance.
            Me.usuario = label
            ' Applies any skin from the page theme before the explicit style below is set.
            label.ApplyStyleSheetSkin(Me)
            ' Empty when built; whatever text it holds at render time is what
            ' creapacientesenespera sends as the user.
            label.Text = ""
            ' Set through IAttributeAccessor so the style string is written verbatim as the style
            ' attribute.
            CType(label, IAttributeAccessor).SetAttribute("style", "text-transform:uppercase;color:#04B404;text-shadow: 1px 1px white; font-weight:bolder;")
            ' The rendered id must stay "usuario", because creapacientesenespera finds the element
            ' with getElementById('usuario'). The label is a direct child of the page, so its
            ' client id equals this ID.
            label.ID = "usuario"
            ' Called after the ID, text and style are in place, so the object handed to the helper
            ' is the finished label. The array has the same shape as in the literal builders, with
            ' the label as its first element.
            Me.__PageInspector_SetTraceData(New Object() {label, Nothing, 71147, 154, False})
            ' __BuildControlTree adds this directly after the header literal. That position, not
            ' anything in the label itself, is what puts it inside the open paragraph.
            Return label
        End Function

        ''' <summary>
        ''' Builds the rest of the header bar and the sidebar menu. It starts with "&lt;/p&gt;",
        ''' closing the paragraph left open by __BuildControl__control2 around the usuario label. It
        ''' ends with an open &lt;li&gt; that the clinic anchor fills and __BuildControl__control6
        ''' closes.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As LiteralControl
            ' The breadcrumb anchors mostrarpaciente, mostrardespacho and mostrardespachocompleto
            ' are bound by id in the page script to switch sections. Their ids must not change.
            Dim literal As LiteralControl = New LiteralControl("</p>" & vbCrLf &
                vbTab & vbTab & vbTab & "<!-- <a class=""logout_user"" href=""#"" title=""Logout"">Logout</a> -->" & vbCrLf &
                vbTab & vbTab & "</div>" & vbCrLf &
                vbTab & vbTab & "<div class=""breadcrumbs_container"">" & vbCrLf &
                vbTab & vbTab & vbTab & "<article class=""breadcrumbs"">" & vbCrLf &
                "                <a id=""mostrarpaciente"" class=""current"" href=""#"">Paciente</a> " & vbCrLf &
                "                <div class=""breadcrumb_divider""></div> " & vbCrLf &
                "                <a id=""mostrardespacho""  href=""#"">Despachar</a>" & vbCrLf &
                "                <div class=""breadcrumb_divider""></div> " & vbCrLf &
                "                <a id=""mostrardespachocompleto""  href=""#"">Recetar</a>" & vbCrLf &
                "            </article>" & vbCrLf &
                vbTab & vbTab & "</div>" & vbCrLf &
                vbTab & "</section><!-- end of secondary bar -->" & vbCrLf &
                vbTab & vbCrLf &
                vbTab & "<aside id=""sidebar"" class=""column"">" & vbCrLf &
                vbTab & vbCrLf &
                "            <h3>PACIENTES</h3>" & vbLf &
                vbTab & vbTab & "<ul class=""toggle"">" & vbLf &
                "            <li class=""icn_new_article""><a href=""pacienteconsulta.aspx"">Consulta</a></li>" & vbLf &
                vbTab & vbTab & vbTab & "<li class=""icn_edit_article""><a href=""#"" style=""color:#04B404;text-shadow: 1px 1px white; font-weight:bolder;"">Paciente</a></li>" & vbLf &
                vbTab & vbTab & vbTab & "<li class=""icn_categories""><a  href=""pacientehistorial.aspx"">Historial</a></li>" & vbLf &
                vbTab & vbTab & "</ul>" & vbLf &
                "        <h3>MEDICAMENTOS</h3>" & vbLf &
                vbTab & vbTab & "<ul class=""toggle"">" & vbLf &
                "            <li class=""icn_folder""><a href=""ingresomedicina.aspx"">Compra de medicamento</a></li>" & vbLf &
                "            " & vbLf &
                vbTab & vbTab & "</ul>" & vbLf &
                vbTab & vbTab & "<h3>DATOS DE CONSULTA</h3>" & vbLf &
                vbTab & vbTab & "<ul class=""toggle"">" & vbLf &
                vbTab & vbTab & vbTab & "<li class=""icn_folder""><a href=""tratamiento.aspx"">Tratamientos</a></li>" & vbLf &
                vbTab & vbTab & vbTab & "<li class=""icn_folder""><a href=""sintoma.aspx"">Sintomas</a></li>" & vbLf &
                "            <li class=""icn_folder""><a href=""partedelcuerpo.aspx"">Partes del cuerpo</a></li>" & vbLf &
                "            " & vbLf &
                vbTab & vbTab & "</ul>" & vbLf &
                "        <h3>DATOS GENERALES</h3>" & vbLf &
                vbTab & vbTab & "<ul class=""toggle"">" & vbLf &
                vbTab & vbTab & "    <!--<li class=""icn_folder""><a href=""empresa.aspx"">Clinica</a></li>-->" & vbLf &
                vbTab & vbTab & "    <li class=""icn_folder""><a href=""empleado.aspx"">Empleados</a></li>" & vbLf &
                "            <li class=""icn_folder""><a href=""empleadopuesto.aspx"">Cargos</a></li>" & vbLf &
                "            " & vbTab & vbTab & "    <li class=""icn_folder""><a href=""profesion.aspx"">Profesiones</a></li>" & vbLf &
                "            <li class=""icn_folder""><a href=""nacionalidad.aspx"">Nacionalidades</a></li>" & vbLf &
                "            <li class=""icn_folder"">")
            ' Same tracing step as in the other builders; it does not alter the literal.
            Me.__PageInspector_SetTraceData(New Object() {literal, Nothing, 71301, 1945, True})
            ' Added third by __BuildControlTree, right after the usuario label, so its leading
            ' closing-paragraph tag ends the paragraph that was opened before the label.
            Return literal
        End Function

        ''' <summary>
        ''' Text of the clinic-data sidebar link.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As LiteralControl
            ' Becomes the anchor's only child, and therefore its visible text.
            Dim literal As LiteralControl = New LiteralControl("Datos Clinica")
            ' Traced before it is returned, like every builder's control, so this text child is
            ' reported separately from the anchor that wraps it.
            Me.__PageInspector_SetTraceData(New Object() {literal, Nothing, 73284, 13, True})
            ' Goes back to __BuildControl__control4, not to the tree builder. It reaches the page
            ' only as a child of the anchor.
            Return literal
        End Function

        ''' <summary>
        ''' Builds the sidebar link to empresa.aspx as a server-side anchor, so it takes a child
        ''' control.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As HtmlAnchor
            ' No ID is set, so the anchor renders without an id attribute, and nothing in the page
            ' script can select it by id. In the browser it behaves like the other sidebar links.
            Dim anchor As HtmlAnchor = New HtmlAnchor()
            ' Relative to the /privado/ folder, like the other sidebar links.
            anchor.HRef = "empresa.aspx"
            ' Built before it is attached, so the text is already in place when the anchor is
            ' returned and added to the page.
            Dim literal As LiteralControl = Me.__BuildControl__control5()
            ' Children are added through IParserAccessor so the literal renders between the
            ' anchor's tags.
            Dim parser As IParserAccessor = CType(anchor, IParserAccessor)
            ' The anchor is a container control: its children render between its opening and
            ' closing tags, so the link shows this literal's text. Without this call the link
            ' would render with no visible text.
            parser.AddParsedSubObject(literal)
            ' Traced after its child is attached, so the anchor it passes already holds the text.
            Me.__PageInspector_SetTraceData(New Object() {anchor, Nothing, 73246, 55, False})
            ' Added fourth, filling the list item left open at the end of
            ' __BuildControl__control3.
            Return anchor
        End Function

        ''' <summary>
        ''' Builds the rest of the sidebar and the start of the search panel. It begins with
        ''' "&lt;/li&gt;", closing the list item opened at the end of __BuildControl__control3. It
        ''' ends inside the search panel's &lt;header&gt;, where hidpaciente is placed next.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As LiteralControl
            ' The sidebar links here are plain relative hrefs, resolved against the page's folder
            ' like the rest of the markup. The text closes the sidebar, opens the main section and
            ' the search article divbusqueda, and stops after its heading, leaving that article's
            ' header open for hidpaciente. Its lines end with a bare line feed, while the other
            ' literals use carriage return plus line feed. Browsers treat both as whitespace, so
            ' the layout is the same.
            Dim literal As LiteralControl = New LiteralControl("</li>" & vbLf &
                vbTab & vbTab & vbLf &
                "        </ul>" & vbLf &
                vbTab & vbTab & "<h3>USUARIOS</h3>" & vbLf &
                vbTab & vbTab & "<ul class=""toggle"">" & vbLf &
                vbTab & vbTab & vbTab & "<li class=""icn_add_user""><a href=""usuario.aspx"">Usuarios</a></li>" & vbLf &
                "<!--" & vbTab & vbTab & vbTab & "<li class=""icn_view_users""><a href=""usuarioperfil.aspx"">Perfiles</a></li>" & vbLf &
                vbTab & vbTab & vbTab & "<li class=""icn_profile""><a href=""usuariorol.aspx"">Roles</a></li>-->" & vbLf &
                vbTab & vbTab & "    <li class=""icn_profile""><a href=""usuarioactualizar.aspx"">Cambiar Contrasena</a></li>" & vbLf &
                vbTab & vbTab & "<li class=""icn_profile""><a href=""logout.aspx"">Cerrar sesion</a></li>" & vbLf &
                vbTab & vbTab & "</ul>" & vbLf &
                vbTab & vbTab & vbLf &
                vbTab & vbTab & "<footer>" & vbLf &
                vbTab & vbTab & vbTab & "<hr />" & vbLf &
                vbTab & vbTab & vbTab & "<p><strong>Copyright &copy; 2012 Control medico web 1.0</strong></p>" & vbLf &
                vbTab & vbTab & vbTab & vbLf &
                vbTab & vbTab & "</footer>" & vbCrLf & vbCrLf &
                vbTab & "</aside><!-- end of sidebar -->" & vbCrLf &
                vbTab & vbCrLf &
                vbTab & "<section id=""main"" class=""column"">" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbCrLf &
                "                " & vbTab & vbTab & "<article id=""divbusqueda"" class=""module width_full"">" & vbCrLf &
                vbTab & vbTab & vbTab & "            <header>" & vbCrLf &
                "                            <h3>BUSQUEDA</h3>" & vbCrLf &
                "                            " & vbCrLf &
                "                            ")
            ' Traced like the other literals, before it is returned unchanged.
            Me.__PageInspector_SetTraceData(New Object() {literal, Nothing, 73301, 853, True})
            ' Added fifth. hidpaciente is added right after it, so the hidden field sits inside
            ' the search header this literal leaves open.
            Return literal
        End Function

        ''' <summary>
        ''' Builds the hidden field hidpaciente, which holds the currently chosen patient id for the
        ''' script.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidpaciente() As HtmlInputHidden
            ' Renders as an input element of type hidden. Its name attribute comes from the
            ' control's unique id, which for a direct child of the page is also hidpaciente. The
            ' script reads and writes only its value.
            Dim hidden As HtmlInputHidden = New HtmlInputHidden()
            ' Assigned first so the inherited hidpaciente field refers to this instance.
            Me.hidpaciente = hidden
            ' Writes the type into the control's attribute collection, so the rendered tag states
            ' type hidden alongside the id and value.
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            ' The rendered id must stay "hidpaciente". seleccionaPaciente, the save handler,
            ' guardarutaimagen, establecefoto and mostrarFicha all find it by that id. The field
            ' is a direct child of the page, so its client id equals this ID.
            hidden.ID = "hidpaciente"
            ' Starts empty. The script treats empty as "no patient chosen", so the photo and
            ' record-card actions warn until a search or save fills it.
            hidden.Value = ""
            ' Traced once the ID and the empty value are set.
            Me.__PageInspector_SetTraceData(New Object() {hidden, Nothing, 74154, 64, False})
            ' Added sixth, inside the open search header. The photo flow reads it. establecefoto
            ' opens the capture window only when it is non-empty, and camGrabar freezes a frame
            ' and swaps the buttons. camEnviar uploads the frame to subirfoto.aspx, and 1000 ms
            ' later guardarutaimagen posts this value as idpaciente to
            ' paciente.aspx/actualizarfoto with async false. The webcam onComplete hook is null,
            ' so that fixed delay is the only ordering between the upload and the update. On
            ' success, actualizaimagen freezes the camera, closes the window and calls
            ' mostrarFicha.
            Return hidden
        End Function

        ''' <summary>
        ''' Builds the rest of the page body: search bar, patient form, dispense panel,
        ''' full-consultation panel, notes modal, photo modal and latest-data panel. It starts with
        ''' the markup that closes the search panel's &lt;header&gt; around hidpaciente.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As LiteralControl
            ' The three search radios share name="radSize", so only one can be checked. optCodigo
            ' starts checked, so determinaTipoBusqueda returns 1 until the user picks another
            ' mode.
            Dim literal As LiteralControl = New LiteralControl(vbCrLf & vbCrLf &
                "                        </header>" & vbCrLf &
                "                        <div class=""module_content"">" & vbCrLf &
                "                        <div style=""width:90%"">" & vbCrLf &
                "<p>" & vbCrLf &
                "          <label>Tipo de Busqueda</label>            " & vbCrLf &
                "          <input type = ""radio""" & vbCrLf &
                "                 name = ""radSize""" & vbCrLf &
                "                 id = ""optCodigo""" & vbCrLf &
                "                 value = ""small""" & vbCrLf &
                "                 checked = ""checked""" & vbCrLf &
                "                 class=""optTipoBusqueda"" />" & vbCrLf &
                "          <label for = ""sizeSmall"">Codigo</label>" & vbCrLf &
                "          " & vbCrLf &
                "          <input type = ""radio""" & vbCrLf &
                "                 name = ""radSize""" & vbCrLf &
                "                 id = ""optNombre""" & vbCrLf &
                "                 value = ""medium"" class=""optTipoBusqueda"" />" & vbCrLf &
                "          <label for = ""sizeMed"">Nombre</label>" & vbCrLf &
                " " & vbCrLf &
                "          <input type = ""radio""" & vbCrLf &
                "                 name = ""radSize""" & vbCrLf &
                "                 id = ""optApellido""" & vbCrLf &
                "                 value = ""large"" class=""optTipoBusqueda"" />" & vbCrLf &
                "          <label for = ""sizeLarge"" >Apellido</label>" & vbCrLf &
                "        </p>       " & vbCrLf &
                "                        </div>" & vbCrLf &
                "                        <br />" & vbCrLf &
                "                        <div style=""width:90%"">" & vbCrLf &
                "                            <input type=""text"" id=""txtbusqueda"" class=""texto"" style=""width:30%;"" />" & vbCrLf &
                "                            <input type=""button"" id=""btncita"" class=""youtube"" value=""Crear cita""/>" & vbCrLf &
                "                            <select id=""dropmedico"" >" & vbCrLf &
                "                                " & vbCrLf &
                "                            </select>" & vbCrLf &
                "                            " & vbCrLf &
                "                            <input type=""button"" id=""btnbuscar"" class=""youtube"" value=""Editar info""/>" & vbCrLf &
                "                            <input type=""button"" id=""btnfoto"" onclick=""establecefoto();"" class=""youtube"" value=""Agregar foto""/>" & vbCrLf &
                "                            <input type=""button"" id=""btnficha"" class=""youtube"" value=""Ficha""/>" & vbCrLf &
                "                            <input type=""button"" id=""btndatosactualizados"" class=""youtube"" value=""Ultimos Datos""/>" & vbCrLf & vbCrLf &
                "                        </div>" & vbCrLf &
                "                        </div>" & vbCrLf &
                "                        </article>" & vbCrLf & vbCrLf &
                vbTab & vbTab & "<article id=""divpaciente"" class=""module width_full"" >" & vbCrLf &
                vbTab & vbTab & vbTab & "<header><h3>PACIENTES</h3></header>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "<form id=""formulario"" class=""module_content"" style=""height:300px;"" >" & vbCrLf & vbCrLf &
                "                <!-- PRIMER DIV -->" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & "<div style=""width:48%;float:left"">" & vbCrLf &
                "                        " & vbCrLf &
                "                        <div style=""width:100%"">" & vbCrLf &
                "                            <label class=""label"">NOMBRES</label>" & vbCrLf &
                "                            <input id=""txtnombre"" type=""text"" class=""textopaciente"" />" & vbCrLf &
                "                        </div>" & vbCrLf & vbCrLf &
                "                        <div style=""width:100%"">" & vbCrLf &
                "                            <label class=""label"">APELLIDOS</label>" & vbCrLf &
                "                            <input id=""txtapellido"" type=""text"" class=""textopaciente"" />" & vbCrLf &
                "                        </div>" & vbCrLf & vbCrLf &
                "                        <div style=""width:100%"">" & vbCrLf &
                "                            <label class=""label"">ESTADO CIVIL</label>" & vbCrLf &
                "                            <select id=""dropestado"" class=""droppaciente"">" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<option>Soltero</option>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<option>Casado</option>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</select>" & vbCrLf &
                "                        </div>" & vbCrLf & vbCrLf &
                "                        <div style=""width:100%"">" & vbCrLf &
                "                            <label class=""label"">TELEFONO</label>" & vbCrLf &
                "                            <input type=""text"" id=""txttelefono"" class=""textopaciente""/>" & vbCrLf &
                "                        </div>" & vbCrLf & vbCrLf &
                "                        <div style=""width:100%"">" & vbCrLf &
                "                            <label class=""label"">DIRECCION</label>" & vbCrLf &
                "                            <input type=""text"" id=""txtdireccion"" class=""textopaciente""/>" & vbCrLf &
                "                        </div>" & vbCrLf & vbCrLf &
                "                        <div style=""width:100%"">" & vbCrLf &
                "                            <label class=""label"">EDAD</label>" & vbCrLf &
                "                            <input type=""text"" id=""txtedad"" onblur=""calculaanionacimiento(this.value);"" class=""textopaciente""/>" & vbCrLf &
                "                        </div>" & vbCrLf & vbCrLf &
                "                        <div style=""width:100%"">" & vbCrLf &
                "                            <label class=""label"">FECHA DE NACIMIENTO</label>" & vbCrLf &
                "                            <input type=""text"" id=""txtfechanacimiento""  class=""textopaciente""/>" & vbCrLf &
                "                            <input type=""hidden"" id=""hfechaactual"" value="""" />" & vbCrLf &
                "                        </div>" & vbCrLf &
                "                        " & vbCrLf &
                "                        <div style=""width:100%"">" & vbCrLf &
                "                            <label class=""label"">AREA DE TRABAJO</label>" & vbCrLf &
                "                            <input type=""text"" id=""txtocupacion"" class=""textopaciente""/>                          " & vbCrLf &
                "                        </div>" & vbCrLf & vbCrLf &
                "                   </div>" & vbCrLf &
                "                <!--FIN PRIMER DIV-->" & vbCrLf & vbCrLf &
                "                <!--SEGUNDO DIV-->" & vbCrLf &
                "                <div style=""width:48%;float:left"">" & vbCrLf &
                "                        " & vbCrLf &
                "                        <div style=""width:100%"">" & vbCrLf &
                "                            <label class=""label"">NACIONALIDAD</label>" & vbCrLf &
                "                            <select id=""txtnacionalidad"" class=""droppaciente""></select>" & vbCrLf &
                "                        </div>" & vbCrLf & vbCrLf &
                "                        <div style=""width:100%"">" & vbCrLf &
                "                            <label class=""label"">CORREO</label>" & vbCrLf &
                "                            <input type=""text"" id=""txtcorreo"" class=""textopaciente""/>" & vbCrLf &
                "                        </div>" & vbCrLf & vbCrLf &
                "                        <div style=""width:100%"">" & vbCrLf &
                "                            <label class=""label"">HIJOS</label>" & vbCrLf &
                "                            <input type=""text"" id=""txtnhijos"" class=""textopaciente""/>" & vbCrLf &
                "                        </div>" & vbCrLf & vbCrLf &
                "                        <div style=""width:100%"">" & vbCrLf &
                "                            <label class=""label"">OPERACIONES</label>" & vbCrLf &
                "                            <input type=""text"" id=""txtoperaciones"" class=""textopaciente""/>" & vbCrLf &
                "                        </div>" & vbCrLf & vbCrLf &
                "                        <div style=""width:100%"">" & vbCrLf &
                "                            <label class=""label"">ALERGIAS</label>" & vbCrLf &
                "                            <input type=""text"" id=""txtalergias"" class=""textopaciente""/>" & vbCrLf &
                "                        </div>" & vbCrLf & vbCrLf &
                "                        <div style=""width:100%"">" & vbCrLf &
                "                            <label class=""label"">RECOMENDADO POR:</label>" & vbCrLf &
                "                            <select id=""droprecomendado"" class=""droppaciente"">" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<option>Radio</option>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<option>Television</option>" & vbCrLf &
                "                                <option>Familiares</option>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<option>Testimonio</option>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "    <option>Pagina web</option>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</select>" & vbCrLf &
                "                        </div>" & vbCrLf & vbCrLf &
                "                        <div style=""width:100%"">" & vbCrLf &
                "                            <label class=""label"">GENERO:</label>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<select id=""dropgenero"" class=""droppaciente"">" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<option>M</option>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<option>F</option>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</select>" & vbCrLf &
                "                        </div>" & vbCrLf & vbCrLf &
                "                        <div style=""width:100%"">" & vbCrLf &
                "                            <label class=""label"">OBSERVACIONES:</label>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<textarea id=""txtdatosextras"" rows=""2"" cols=""55"" style=""width:90%; margin-left:10px;""></textarea>" & vbCrLf &
                "                        </div>" & vbCrLf & vbCrLf &
                "                </div>" & vbCrLf &
                "                <!--FIN SEGUNDO DIV-->" & vbCrLf & vbCrLf &
                "                        " & vbCrLf &
                "                        </form>" & vbCrLf &
                vbTab & vbTab & vbTab & "<footer>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & "<div class=""submit_linkizquierda"">" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & "<input type=""button"" id=""btnguardar"" class=""youtube"" value=""Guardar""/>" & vbCrLf &
                "                        <input type=""button"" id=""btnactualizar"" class=""youtube"" value=""Actualizar"" style=""display:none;""/>" & vbCrLf &
                "                        <input type=""button"" id=""btneliminar"" class=""youtube"" value=""Eliminar"" style=""display:none;"" />" & vbCrLf &
                "                        <input type=""button"" id=""btncancelar"" class=""youtube"" value=""Cancelar"" style=""display:none;""/>" & vbCrLf &
                "                        " & vbCrLf &
                "                        </div>" & vbCrLf & vbCrLf & vbCrLf &
                vbTab & vbTab & vbTab & "</footer>" & vbCrLf &
                vbTab & vbTab & "</article><!-- end of post new article -->" & vbCrLf &
                vbTab & vbTab & vbCrLf & vbCrLf &
                "        <!--DIV PARA EL DESPACHO-->" & vbCrLf & vbCrLf &
                "        <article id=""divdespacho"" class=""module width_full"" style=""display:none;"">" & vbCrLf &
                vbTab & vbTab & vbTab & "<header><h3>DESPACHAR</h3></header>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "<div class=""module_content"" style=""height: 400px;"">" & vbCrLf &
                "                <!-- PRIMER FILA -->" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbCrLf &
                "                        <fieldset id=""divpacientes"" style=""padding:10px 10px 10px 10px; width:30%; min-height:300px; float:left;"">" & vbCrLf &
                "                        <legend>PACIENTES PENDIENTES DE DESPACHO</legend>" & vbCrLf & vbCrLf &
                "                        </fieldset>" & vbCrLf & vbCrLf &
                "                        <div id=""divreceta"" style=""padding: 5px  0px 0px 0px; width:65%; margin-left:5px; height:100%; float:left;"">" & vbCrLf &
                "                        <span style=""font-size:12px; font-weight:800;""> PACIENTE ACTUAL: </span>" & vbCrLf &
                "                        " & vbCrLf &
                "                        <input type=""hidden"" id=""hcontador"" value=""0"" />" & vbCrLf &
                "                        " & vbCrLf &
                "                        <input type=""hidden"" id=""idpacienteactivo"" value="""" />" & vbCrLf &
                "                        <h3 id=""pacienteactivo"" style=""font-size:13px; color:Green; font-weight:800;""></h3>" & vbCrLf &
                "                        " & vbCrLf &
                "                        <span style=""font-size:12px; font-weight:800; float:left""> PROXIMA CONSULTA: </span>" & vbCrLf &
                "                        <input type=""text"" id=""txtproximaconsultadespacho"" style=""width:40%;"" class=""textopaciente"" />" & vbCrLf &
                "                        <br />" & vbCrLf &
                "                        " & vbCrLf &
                "                        <article class=""module width_full"">" & vbCrLf &
                vbTab & vbTab & vbTab & "            <header><h3 style=""font-size:medium; font-weight:bolder; margin-left:10px;"" class=""tabs_involved"">Receta</h3></header>" & vbCrLf &
                vbTab & vbTab & vbTab & "            <div class=""tab_container"">" & vbCrLf &
                "                        <table id=""tablareceta"" class=""tablesorter"" cellspacing=""0"" >" & vbCrLf &
                "                        <thead>" & vbCrLf &
                "                        <tr>" & vbCrLf &
                "                            <th class=""header"">TRATAMIENTO</th>" & vbCrLf &
                "                            <th class=""header"">MEDICINA</th>" & vbCrLf &
                "                            <th class=""header"">EXISTENCIA</th>" & vbCrLf &
                "                            <th class=""header"">CANTIDAD</th>" & vbCrLf &
                "                        </tr>" & vbCrLf &
                "                        </thead>" & vbCrLf &
                "                        <tbody id=""detallereceta"">" & vbCrLf &
                "                        " & vbCrLf &
                "                        </tbody>" & vbCrLf &
                "                            " & vbCrLf &
                "                        </table>" & vbCrLf &
                "                        </div></article>" & vbCrLf & vbCrLf &
                "                        </div>" & vbCrLf &
                "                        </div>" & vbCrLf & vbCrLf &
                "                <footer>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & "<div class=""submit_linkizquierda"">" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & "    " & vbCrLf &
                "                        <input type=""button"" id=""btnguardarreceta"" class=""youtube"" value=""Guardar""/>" & vbCrLf &
                "                        " & vbCrLf &
                "                    </div>" & vbCrLf &
                "                </footer>" & vbCrLf & vbCrLf &
                "        </article>" & vbCrLf & vbCrLf &
                "        <!--FIN DIV PARA EL DESPACHO-->" & vbCrLf & vbCrLf &
                vbTab & vbTab & "<!--INICIO DEL DIV PARA QUE LOS ADMINISTRADORES INGRESEN TODA LA INFORMACION, CUANDO EL DOCTOR NO LA HAYA INGRESADO DESDE SU TABLE-->" & vbCrLf & vbCrLf &
                "        <article id=""divdespachocompleto"" class=""module width_full"" style=""display:none;"">" & vbCrLf &
                vbTab & vbTab & vbTab & "<header><h3>DESPACHO COMPLETO</h3></header>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "<div class=""module_content"" style=""height:450px;"">" & vbCrLf & vbCrLf &
                "                <!--PANEL DE SINTOMAS-->" & vbCrLf &
                vbTab & vbTab & vbTab & "    <article id=""articlesintomas"" class=""module width_quarter"">" & vbCrLf &
                "                <header><h3>SINTOMAS</h3></header>" & vbCrLf &
                "                    <p id=""sintomaactual"" class=""first-p""></p>      " & vbCrLf &
                "                    <table>" & vbCrLf &
                "                        <thead>" & vbCrLf &
                "                        <tr>" & vbCrLf &
                "                            <th>OBSERVACION</th>" & vbCrLf &
                "                            <th>SINTOMA</th>" & vbCrLf &
                "                        </tr>" & vbCrLf &
                "                        </thead>" & vbCrLf &
                "                        <tbody>" & vbCrLf &
                "                        <tr>" & vbCrLf &
                "                            <th><input type=""text"" id=""txtsintomaobservaciones"" class=""textoind""/></th>" & vbCrLf &
                "                            <th><input type=""text"" id=""txtbusquedasintoma"" class=""textoind""/></th>" & vbCrLf &
                "                        </tr>" & vbCrLf &
                "                        </tbody>" & vbCrLf &
                "                        " & vbCrLf &
                "                    </table>                 " & vbCrLf &
                "                    <div class=""tab_container"" style=""" & vbCrLf &
                vbTab & vbTab & vbTab & "          height: 150px;" & vbCrLf &
                vbTab & vbTab & vbTab & "          overflow-x:hidden;" & vbCrLf &
                "                      overflow-y: scroll;"">" & vbCrLf &
                "                        " & vbCrLf &
                "                <table class=""tablesorter"" cellspacing=""0""> " & vbCrLf &
                vbTab & vbTab & vbTab & "        <thead> " & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "        <tr> " & vbCrLf &
                "   " & vbTab & vbTab & vbTab & vbTab & vbTab & "        <th class=""header"">+</th> " & vbCrLf &
                "    " & vbTab & vbTab & vbTab & vbTab & "        <th class=""header"" style=""display:none;"">CODIGO</th> " & vbCrLf &
                "    " & vbTab & vbTab & vbTab & vbTab & "        <th class=""header"">SINTOMA</th> " & vbCrLf &
                "    " & vbTab & vbTab & vbTab & vbTab & "        <th class=""header"">ACCION</th> " & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "        </tr> " & vbCrLf &
                vbTab & vbTab & vbTab & "        </thead> " & vbCrLf &
                vbTab & vbTab & vbTab & "        <tbody id=""detallesintomasagregados""> " & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & " " & vbTab & vbTab & vbTab & vbTab & " " & vbCrLf &
                vbTab & vbTab & vbTab & "        </tbody> " & vbCrLf &
                vbTab & vbTab & vbTab & "    </table>" & vbCrLf & vbCrLf &
                "            </div>" & vbCrLf &
                vbTab & vbTab & "    " & vbCrLf &
                "                </article>" & vbCrLf &
                vbTab & vbTab & vbTab & "<!--FIN PANEL DE SINTOMAS-->" & vbCrLf & vbCrLf &
                "            <!--PANEL DE TRATAMIENTOS -->" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "<article class=""module width_quarter"">    " & vbCrLf &
                "                    <header><h3>INDICACIONES</h3></header>" & vbCrLf &
                "                    <p class=""first-p""></p>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "        <table>" & vbCrLf &
                "                        <thead>" & vbCrLf &
                "                        <tr>" & vbCrLf &
                "                            <th>OBSERVACION</th>" & vbCrLf &
                "                            <th>TRATAMIENTO</th>" & vbCrLf &
                "                        </tr>" & vbCrLf &
                "                        </thead>" & vbCrLf &
                "                        <tbody>" & vbCrLf &
                "                        <tr>" & vbCrLf &
                "                            <th><input type=""text"" id=""txttratamientoobservaciones"" class=""textoind""/></th>" & vbCrLf &
                "                            <th><input type=""text"" id=""txtbusquedatratamiento"" class=""textoind""/></th>" & vbCrLf &
                "                        </tr>" & vbCrLf &
                "                        </tbody>" & vbCrLf &
                "                        " & vbCrLf &
                "                    </table>" & vbCrLf & vbCrLf &
                "                        <div class=""tab_container"" style=""" & vbCrLf &
                vbTab & vbTab & vbTab & "          height: 150px;" & vbCrLf &
                vbTab & vbTab & vbTab & "          overflow-x:hidden;" & vbCrLf &
                "                      overflow-y: scroll;"">" & vbCrLf &
                "                            <table class=""tablesorter"" cellspacing=""0""> " & vbCrLf &
                vbTab & vbTab & vbTab & "                    <thead> " & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "                    <tr> " & vbCrLf &
                "   " & vbTab & vbTab & vbTab & vbTab & vbTab & "                    <th class=""header"">+</th> " & vbCrLf &
                "    " & vbTab & vbTab & vbTab & vbTab & "                    <th class=""header"">TRATAMIENTO</th> " & vbCrLf &
                "    " & vbTab & vbTab & vbTab & vbTab & "                    <th class=""header"">ACCION</th> " & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "                    </tr> " & vbCrLf &
                vbTab & vbTab & vbTab & "                    </thead> " & vbCrLf &
                vbTab & vbTab & vbTab & "                    <tbody id=""detalleindicacionesagregados""> " & vbTab & vbTab & vbTab & vbTab & " " & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & " " & vbCrLf &
                vbTab & vbTab & vbTab & "                    </tbody> " & vbCrLf &
                vbTab & vbTab & vbTab & "                 </table>" & vbCrLf &
                "                        </div>" & vbCrLf & vbCrLf & vbCrLf &
                "                </article>" & vbCrLf &
                vbTab & vbTab & vbTab & "<!--FIN PANEL DE TRATAMIENTOS-->" & vbCrLf & vbCrLf &
                "            <!--PANEL DE MEDICINA-->" & vbCrLf &
                vbTab & vbTab & vbTab & "    <article class=""module width_quarter"">" & vbTab & vbTab & vbTab & vbTab & "    " & vbCrLf &
                "                    <header><h3>MEDICAMENTOS</h3></header>" & vbCrLf &
                "                    <p class=""first-p""></p>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "   <table>" & vbCrLf &
                "                        <thead>" & vbCrLf &
                "                        <tr>" & vbCrLf &
                "                            <th>OBSERVACION</th>" & vbCrLf &
                "                            <th>MEDICAMENTO</th>" & vbCrLf &
                "                        </tr>" & vbCrLf &
                "                        </thead>" & vbCrLf &
                "                        <tbody>" & vbCrLf &
                "                        <tr>" & vbCrLf &
                "                            <th><input type=""text"" id=""txtmedicamentoobservaciones"" class=""textoind""/></th>" & vbCrLf &
                "                            <th><input type=""text"" id=""txtbusquedamedicamento"" class=""textoind""/></th>" & vbCrLf &
                "                        </tr>" & vbCrLf &
                "                        </tbody>" & vbCrLf &
                "                        " & vbCrLf &
                "                    </table>" & vbCrLf & vbCrLf & vbCrLf &
                "                        <div class=""tab_container"" style=""" & vbCrLf &
                vbTab & vbTab & vbTab & "          height: 150px;" & vbCrLf &
                vbTab & vbTab & vbTab & "          overflow-x:hidden;" & vbCrLf &
                "                      overflow-y: scroll;"">                    " & vbCrLf &
                "                            <table class=""tablesorter"" cellspacing=""0""> " & vbCrLf &
                vbTab & vbTab & vbTab & "                    <thead> " & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "                    <tr> " & vbCrLf &
                "   " & vbTab & vbTab & vbTab & vbTab & vbTab & "                    <th class=""header"">+</th> " & vbCrLf &
                "    " & vbTab & vbTab & vbTab & vbTab & "                    <th class=""header"">TRATAMIENTO</th> " & vbCrLf &
                "    " & vbTab & vbTab & vbTab & vbTab & "                    <th class=""header"">ACCION</th> " & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "                    </tr> " & vbCrLf &
                vbTab & vbTab & vbTab & "                    </thead> " & vbCrLf &
                vbTab & vbTab & vbTab & "                    <tbody id=""detallemedicamentosagregados""> " & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & " " & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & " " & vbCrLf &
                vbTab & vbTab & vbTab & "                    </tbody> " & vbCrLf &
                vbTab & vbTab & vbTab & "               </table>" & vbCrLf &
                "                        </div>" & vbCrLf & vbCrLf &
                "                </article>" & vbCrLf &
                vbTab & vbTab & vbTab & "<!--FIN PANEL DE MEDICINA-->" & vbCrLf & vbCrLf &
                "                        <fieldset id=""divpacientesdespachocompleto"" style=""width:26%; margin-top:18px; min-height:120px; overflow-x:hidden;" & vbCrLf &
                "                        overflow-y:scroll;margin-right: 0; margin-left:3%;float:left;"">" & vbCrLf &
                "                        <legend>PACIENTES PARA DESPACHO COMPLETO</legend>" & vbCrLf & vbCrLf &
                "                        </fieldset>" & vbCrLf & vbCrLf &
                "                            <!--div datos del paciente que esta siendo atendido-->" & vbCrLf &
                "        <article class=""module width_3_quarter"">" & vbCrLf &
                vbTab & vbTab & "<header><h3>PACIENTE ACTUAL</h3></header>" & vbCrLf &
                "        <input type=""hidden"" id=""hidpacienteactivodespachocompleto"" value="""" />" & vbCrLf & vbCrLf &
                vbTab & vbTab & vbTab & "<table class=""tablesorter"" cellspacing=""0""> " & vbCrLf &
                vbTab & vbTab & vbTab & "<tbody> " & vbCrLf & vbCrLf &
                "            " & vbTab & "<tr> " & vbCrLf &
                "   " & vbTab & vbTab & vbTab & vbTab & vbTab & "<td><strong>CODIGO</strong></td> " & vbCrLf &
                "    " & vbTab & vbTab & vbTab & vbTab & "<td id=""codigopaciente"" style=""color:green; font-weight:bolder;""></td> " & vbCrLf &
                "    " & vbTab & vbTab & vbTab & vbTab & "<td colspan=""2""><strong>FECHA REGRESO</strong></td>  " & vbCrLf &
                "                    <td colspan=""2"" style=""color:green; font-weight:bolder;""> <input type=""text"" class=""textopaciente"" id=""txtproximaconsultadespachocompleto""/> </td> " & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "</tr> " & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "<tr> " & vbCrLf &
                "   " & vbTab & vbTab & vbTab & vbTab & vbTab & "<td><strong>NOMBRE</strong></td> " & vbCrLf &
                "    " & vbTab & vbTab & vbTab & vbTab & "<td id=""nombre"" colspan=""5"" style=""color:green; font-weight:bolder;""></td> " & vbCrLf &
                "    " & vbTab & vbTab & vbTab & vbTab & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "</tr> " & vbCrLf & vbCrLf &
                "                <tr> " & vbCrLf &
                "   " & vbTab & vbTab & vbTab & vbTab & vbTab & "<td><strong>FACTURA</strong></td> " & vbCrLf &
                "    " & vbTab & vbTab & vbTab & vbTab & "<td><input type=""checkbox"" id=""chkfactura""/></td> " & vbCrLf &
                "    " & vbTab & vbTab & vbTab & vbTab & "<td colspan=""3""><strong>A NOMBRE DE</strong></td> " & vbCrLf &
                "    " & vbTab & vbTab & vbTab & vbTab & "<td><input type=""text"" maxlength=""50"" name=""q"" id=""txtnombrefactura"" class=""textopaciente""/> </td> " & vbCrLf &
                "                    " & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "</tr> " & vbCrLf &
                "               " & vbCrLf &
                vbTab & vbTab & vbTab & "</tbody> " & vbCrLf &
                vbTab & vbTab & vbTab & "</table>" & vbCrLf & vbCrLf & vbCrLf &
                vbTab & "    <footer>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "<div class=""submit_linkizquierda"">Pacientes <label id=""lblnumeropacientes""> 0</label></div>" & vbCrLf &
                "                <div class=""submit_link"">" & vbCrLf &
                "                    <input type=""button"" class=""youtube"" id=""btnguardarrecetacompleta"" value=""Guardar"" /> " & vbCrLf &
                "                    <!--<input type=""button"" class=""youtube"" id=""btnhistorial"" value=""Historial completo"" />-->" & vbCrLf &
                "                 </div>" & vbCrLf &
                vbTab & vbTab & "</footer>" & vbCrLf & vbCrLf &
                vbTab & vbTab & "</article>" & vbCrLf & vbCrLf &
                "                        </div>" & vbCrLf & vbCrLf &
                "                <footer>" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & "<div class=""submit_linkizquierda"">" & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & vbTab & "</div>" & vbCrLf &
                "                </footer>" & vbCrLf & vbCrLf &
                "        </article>" & vbCrLf & vbCrLf &
                "        <!--FIN DEL DIV PARA QUE LOS ADMINISTRADORES INGRESEN TODA LA INFORMACION, CUANDO EL DOCTOR NO LA HAYA INGRESADO DESDE SU TABLE-->" & vbCrLf &
                "        " & vbCrLf &
                "        <article class=""module width_full"" id=""divagregarobservaciones"" style=""display:none;margin-left:0px; width:400px;"">" & vbCrLf &
                vbTab & vbTab & vbTab & "            <header><h3 style=""font-size:medium; font-weight:bolder; margin-left:10px;"" class=""tabs_involved"">OBSERVACIONES</h3></header>" & vbCrLf &
                vbTab & vbTab & vbTab & "            <div class=""tab_container"">" & vbCrLf &
                "                        <input type=""hidden"" id=""hobservaciones"" value=""""/>" & vbCrLf &
                "                        <label for=""txtobservacione"">INGRESE LA OBSERVACION</label><input type=""text"" id=""txtobservacion"" class=""texto"" />" & vbCrLf &
                "                        <br />" & vbCrLf &
                "                        <br />" & vbCrLf &
                "                        </div>" & vbCrLf &
                "                        <footer>" & vbCrLf &
                "                        <div class=""submit_link"">" & vbCrLf &
                "                            <input type=""button"" class=""youtube"" id=""btnagregarobservacion"" value=""Agregar"" />                     " & vbCrLf &
                "                        </div>" & vbCrLf &
                "                        </footer>" & vbCrLf &
                "    </article>" & vbCrLf & vbCrLf &
                "        <!-- end of styles article -->" & vbCrLf &
                vbTab & vbTab & "<div class=""spacer""></div>" & vbCrLf &
                vbTab & "</section>" & vbCrLf & vbCrLf &
                "    <!-- MODAL PARA SUBIR LA FOTO -->" & vbCrLf & vbCrLf &
                "        <div id='mask' class='close_modal'></div>" & vbCrLf & vbCrLf &
                vbTab & "<div id=""modal_window"" class=""modal_window"">" & vbCrLf &
                "    <table width=""80%"">" & vbCrLf &
                "    <tr><th>TOME LA FOTO QUE DESEA AGREGAR AL PACIENTE SELECCIONADO</th></tr>" & vbCrLf &
                "    <tr>" & vbCrLf &
                "    <td>" & vbCrLf &
                "    <script type=""text/javascript"">" & vbCrLf &
                "            document.write(webcam.get_html(240, 240));        " & vbCrLf &
                "   </script>" & vbCrLf &
                "   <br /><br />" & vbCrLf &
                "   </td></tr>" & vbCrLf &
                "    <tr>" & vbCrLf &
                "    <td>  " & vbCrLf &
                "    <button onclick=""camGrabar(); return false;"" class=""youtube"" id='btngrabarfoto'>TOMAR FOTO</button>" & vbCrLf &
                "    <button onclick=""camCancelar(); return false;"" class=""youtube"" id='btncancelarfoto' style='display:none'>REEMPLAZAR FOTO</button>" & vbCrLf &
                "    <button onclick=""camEnviar(); return false"" class=""youtube"" id='btnenviarfoto' style='display:none'>CARGAR FOTO</button>    " & vbCrLf &
                "    <button onclick=""cerrarmodal(); return false"" class=""youtube"" id=""btnterminar"">CERRAR</button>" & vbCrLf &
                "    </td>" & vbCrLf &
                "    </tr>" & vbCrLf &
                "    </table>" & vbCrLf &
                "    </div>" & vbCrLf &
                "    <iframe id=""marcooculto"" name=""marcooculto"" src="""" width=""0"" height=""0"" ></iframe>" & vbCrLf & vbCrLf &
                "                <article class=""module width_full"" style=""width:800px; margin-top:0px; margin-left:0px;display:none;"" id=""datosactualizados"">    " & vbCrLf &
                "                    <header><h3>ULTIMOS DATOS INGRESADOS</h3></header>" & vbCrLf & vbCrLf & vbCrLf & vbCrLf &
                "                        <div class=""tab_container"">" & vbCrLf &
                "                            <table class=""tablesorter"" cellspacing=""0""> " & vbCrLf &
                vbTab & vbTab & vbTab & "                    <thead> " & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "                    <tr> " & vbCrLf &
                "   " & vbTab & vbTab & vbTab & vbTab & vbTab & "                    <th class=""header"">CODIGO PACIENTE</th> " & vbCrLf &
                "    " & vbTab & vbTab & vbTab & vbTab & "                    <th class=""header"" colspan=""2"">NOMBRE PACIENTE</th> " & vbCrLf &
                "    " & vbTab & vbTab & vbTab & vbTab & "                    <th class=""header"" colspan=""2"">DIRECCION</th> " & vbCrLf &
                "                                        <th class=""header"">FECHA CREACION</th> " & vbCrLf & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "                    </tr> " & vbCrLf &
                vbTab & vbTab & vbTab & "                    </thead> " & vbCrLf &
                vbTab & vbTab & vbTab & "                    <tbody id=""Tbody1""> " & vbTab & vbTab & vbTab & vbTab & " " & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & " " & vbCrLf &
                vbTab & vbTab & vbTab & "                    <tr>" & vbCrLf &
                "                                    <td id=""cp1"" style=""color:Green;font-weight:bolder;""></td>" & vbCrLf &
                "                                    <td id=""cp2"" colspan=""2"" style=""color:Green;font-weight:bolder;""></td>" & vbCrLf &
                "                                    <td id=""cp3"" colspan=""2"" style=""color:Green;font-weight:bolder;""></td>" & vbCrLf &
                "                                    <td id=""cp4"" style=""color:Green;font-weight:bolder;""></td>" & vbCrLf &
                "                                </tr>" & vbCrLf & vbCrLf &
                "                                    <tr><th class=""header"" colspan=""6"">ULTIMA RECETA</th></tr>" & vbCrLf &
                "                                    <tr> " & vbCrLf &
                "                                        <th class=""header"">CODIGO PACIENTE</th> " & vbCrLf &
                "   " & vbTab & vbTab & vbTab & vbTab & vbTab & "                    <th class=""header"" colspan=""2"">NOMBRE PACIENTE</th> " & vbCrLf &
                "    " & vbTab & vbTab & vbTab & vbTab & "                    <th class=""header"">DIRECCION</th>" & vbCrLf &
                "                                        <th class=""header"">RECETA</th> " & vbCrLf &
                "    " & vbTab & vbTab & vbTab & vbTab & "                    <th class=""header"">FECHA RECETA</th> " & vbCrLf & vbCrLf &
                vbTab & vbTab & vbTab & vbTab & "                    </tr> " & vbCrLf &
                vbTab & vbTab & vbTab & "                    <tr>" & vbCrLf &
                "                                    <td id=""Td1"" style=""color:Green;font-weight:bolder;""></td>" & vbCrLf &
                "                                    <td id=""Td2"" colspan=""2"" style=""color:Green;font-weight:bolder;""></td>" & vbCrLf &
                "                                    <td id=""Td3"" style=""color:Green;font-weight:bolder;""></td>" & vbCrLf &
                "                                    <td id=""Td4"" style=""color:Green;font-weight:bolder;""></td>" & vbCrLf &
                "                                    " & vbCrLf &
                "                                    <td id=""Td6"" style=""color:Green;font-weight:bolder;""></td>" & vbCrLf &
                "                                </tr>" & vbCrLf &
                "                                </tbody>" & vbCrLf &
                vbTab & vbTab & vbTab & "                 </table>" & vbCrLf &
                "                        </div>" & vbCrLf & vbCrLf &
                "                </article>" & vbCrLf & vbCrLf & vbCrLf &
                "</body>" & vbCrLf & vbCrLf & vbCrLf &
                "</html>")
            ' Reports the body literal to the tracing helper, like the other builders.
            Me.__PageInspector_SetTraceData(New Object() {literal, Nothing, 74218, 22543, True})
            ' Returned last. btnguardarrecetacompleta reads the three full-consultation tables in
            ' this markup, taking the text of cell 0 (the hidden observation) and cell 2 from each
            ' row. Symptom rows keep the symptom id in a hidden cell 2 and its name in cell 3, so
            ' cell 2 holds an id in all three tables. existeelemento checks that same cell, so
            ' picking a symptom, treatment or medicine that is already listed adds nothing. The
            ' save needs a chosen patient, at least one row in any table, and a return date, which
            ' is sent as yyyymmdd.
            Return literal
        End Function

        ''' <summary>
        ''' Adds the controls to the page in render order. The literals split the markup
        ''' mid-element: control2 ends inside a &lt;p&gt;, control3 ends inside an &lt;li&gt;,
        ''' control6 ends inside a &lt;header&gt;, and the next piece closes each one. Changing the
        ''' order produces broken HTML.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As privado_paciente_aspx)
            ' Runs before any child is created, so a culture set by the page applies before the
            ' controls are built.
            Me.InitializeCulture()
            ' The header's script turns dd/mm/yyyy dates into yyyymmdd with formatofecha before
            ' sending them: '05/03/2012' splits into '05', '03', '2012' and becomes '20120305'.
            ' calculaanionacimiento runs when the age field loses focus. It keeps the day and
            ' month of hfechaactual and subtracts the age from the year, so with '05/03/2012' and
            ' age 30 the birth-date field becomes '05/03/1982'. Both fields start from
            ' FechaActual, which is called on document ready together with the nationality and
            ' next-visit loads.
            Dim header As LiteralControl = Me.__BuildControl__control2()
            ' creapacientesenespera sends this label's rendered text, read through innerHTML, as
            ' usuario to ConsultaCreaPacientesTodos, with an empty search string. It then rebuilds
            ' the waiting list as one button per patient, with the patient id as the button's id
            ' and the name as its value. lblnumeropacientes shows how many buttons were made.
            Dim userLabel As Label
            ' The breadcrumb anchors in this literal switch the panels. Paciente fades in the form
            ' and search panels and hides both dispatch panels, and clears nothing. Despachar
            ' shows divdespacho, hides the rest, empties the active patient and reloads the
            ' pending list from DespacharRecetas. Recetar shows divdespachocompleto and reloads
            ' the waiting list through creapacientesenespera. The panels stay in the page while
            ' hidden.
            Dim sidebar As LiteralControl
            ' Holds the only server-side anchor. Every other link on the page is plain markup
            ' inside the literals.
            Dim clinicAnchor As HtmlAnchor
            ' Holds the literal whose text ends inside the search panel's open header.
            Dim searchHeader As LiteralControl
            ' Saving a new patient fills this field. btnguardar requires name, surname, age and
            ' birth date, sets empty email, children and operations fields to 0, and posts to
            ' PacienteGuardar. For each reply item it sets codigopaciente before testing for
            ' ERROR. For an item without ERROR it also stores the id here, calls crearCita with
            ' that id and the selected doctor, clears the inputs, and asks about a photo: OK calls
            ' establecefoto, Cancel calls mostrarFicha.
            Dim patientHidden As HtmlInputHidden
            ' Observation rows are matched by id suffix. agregarobservaciones gets an image id
            ' such as 'sintobs3': the first seven characters, 'sintobs', pick the kind and the
            ' rest, '3', picks the row. It loads cell obssintoma3 into txtobservacion and stores
            ' 'sintobs3' in hobservaciones, and btnagregarobservacion splits that stored id the
            ' same way to write the text back. Delete icons use four-letter prefixes: 'indi3'
            ' gives '3' and removes filaindicacion3, and 'medi12' removes filamedicamento12. The
            ' row counters only increase, so removed ids are not reused.
            Dim body As LiteralControl
            ' AddParsedSubObject appends to the page's Controls collection, so the calls below fix
            ' the render order.
            Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            ' Head, scripts and the header bar up to "Usuario Conectado: ".
            parser.AddParsedSubObject(header)
            ' Also stores the label in the inherited usuario field, so the page's own code reaches
            ' this exact instance through that field before render.
            userLabel = Me.__BuildControlusuario()
            ' The user label goes inside the open paragraph left by the header literal.
            parser.AddParsedSubObject(userLabel)
            ' Building order among the pieces does not affect the output; only the order of the
            ' AddParsedSubObject calls does.
            sidebar = Me.__BuildControl__control3()
            ' Closes that paragraph and writes the sidebar up to an open <li>.
            parser.AddParsedSubObject(sidebar)
            ' __BuildControl__control4 builds its own text child through __BuildControl__control5,
            ' so the anchor arrives complete.
            clinicAnchor = Me.__BuildControl__control4()
            ' The clinic-data link fills the open <li>.
            parser.AddParsedSubObject(clinicAnchor)
            ' Its leading closing list-item tag only makes sense directly after the anchor just
            ' added.
            searchHeader = Me.__BuildControl__control6()
            ' Closes the <li>, finishes the sidebar, and opens the search panel's header.
            parser.AddParsedSubObject(searchHeader)
            ' Also assigns the inherited hidpaciente field. The script fills this field from the
            ' search box. Once two characters are typed, the autocomplete posts the term and the
            ' mode from determinaTipoBusqueda (1 code, 2 name, 3 surname, 0 if none is checked) to
            ' PacienteBuscarAutocomplete and shows the names upper-cased. On selection,
            ' seleccionaPaciente copies the item's code here and into codigopaciente. Clicking any
            ' mode radio empties the search box and focuses it.
            patientHidden = Me.__BuildControlhidpaciente()
            ' The hidden patient id sits inside the search header.
            parser.AddParsedSubObject(patientHidden)
            ' Each pending patient from DespacharRecetas becomes a div whose id is
            ' idpaciente|idconsulta. Clicking it stores that id in idpacienteactivo and loads,
            ' from PacienteReceta, the rows for the part after the bar. Rows are numbered from 1.
            ' A row without medicine gets a disabled quantity of 0, the others start at 1, and
            ' hcontador gets the count. On save, a row with stock 5 and quantity 7 counts as an
            ' error and blocks the request. Rows without medicine are skipped, and at least one
            ' medicine row is required.
            body = Me.__BuildControl__control7()
            ' The rest of the page, closing the header and the document.
            parser.AddParsedSubObject(body)
        End Sub

        ''' <summary>
        ''' Builds the control tree before the page lifecycle starts, then registers file
        ''' dependencies and request validation.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' The base class must initialise first, because the tree below is added to the page it
            ' prepares.
            MyBase.FrameworkInitialize()
            ' Builds every control so they exist before Init.
            Me.__BuildControlTree(Me)
            ' Registers the shared dependency list on each request, so a change to either file is
            ' detected.
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' Turns on request validation. After this, reading Form, QueryString or Cookies values
            ' that look like markup throws HttpRequestValidationException.
            Me.Request.ValidateInput()
        End Sub

        ''' <summary>
        ''' Returns a fixed value for this page type.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' ASP.NET mixes this value into view state validation. It must stay the same for a
            ' given build of the page, or posted view state from the same page would not match.
            Return -1322610728
        End Function

        ''' <summary>
        ''' Hands the request straight to the base Page handler, which drives the lifecycle: it
        ''' calls FrameworkInitialize above to build the tree, then runs Init, Load and rendering.
        ''' Nothing is done here before or after the base call.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            ' Same behaviour as the base method. The override only carries the DebuggerNonUserCode
            ' attribute on this entry point.
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
