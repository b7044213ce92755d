''' <summary>
''' Consultations: the waiting list, prescribing ("Recetar"), dispensing ("Despachar") and the
''' record card, called by the page's script as JSON (ASP.NET AJAX). The documents it makes are
''' HTML files under ~/privado/documentos/, answered as URLs relative to /privado/; a failure
''' answers a message that starts with "ERROR".
''' </summary>
<WebService(Namespace:="http://tempuri.org/")>
<ScriptService()>
Public Class WSConsultamedica
    Inherits WebService

    ''' <summary>Writes a document and gives its URL relative to /privado/.</summary>
    Private Shared Function Documento(ByVal archivo As String, ByVal titulo As String, ByVal cuerpo As String) As String
        ' The folder is created on every call; CreateDirectory leaves an existing folder as it is,
        ' so only the first document actually makes it.
        Dim carpeta = HostingEnvironment.MapPath("~/privado/documentos")
        IO.Directory.CreateDirectory(carpeta)
        ' WriteAllText replaces any file of the same name, so asking again for the same record
        ' card or prescription overwrites the earlier document. The title is encoded here, but
        ' cuerpo goes in as given, so callers must pass HTML whose values they have already
        ' encoded, as Tabla and Encabezado do.
        IO.File.WriteAllText(IO.Path.Combine(carpeta, archivo),
            "<!doctype html><html><head><meta charset=""utf-8""/><title>" & HttpUtility.HtmlEncode(titulo) & "</title></head>" &
            "<body style=""font-family:sans-serif""><h2>" & HttpUtility.HtmlEncode(titulo) & "</h2>" & cuerpo & "</body></html>")
        ' The files live in ~/privado/documentos, so "receta-12.html" is answered as
        ' "documentos/receta-12.html", which the page resolves from /privado/.
        Return "documentos/" & archivo
    End Function

    ''' <summary>An HTML table of rows, the columns named by the headings, every value encoded.</summary>
    Private Shared Function Tabla(ByVal filas As List(Of Dictionary(Of String, Object)), ByVal ParamArray titulos() As String) As String
        ' Cells are matched to headings only by position, so a query passed here must select
        ' exactly as many columns, in the same order, as the headings given.
        Dim html As New Text.StringBuilder("<table border=""1"" cellpadding=""4"" style=""border-collapse:collapse""><tr>")
        For Each titulo In titulos
            html.Append("<th>").Append(HttpUtility.HtmlEncode(titulo)).Append("</th>")
        Next
        html.Append("</tr>")
        ' Each row from Consultar becomes one table row; an empty list still gives the heading
        ' row.
        For Each fila In filas
            html.Append("<tr>")
            For Each valor In fila.Values
                ' Convert.ToString turns a NULL column (Nothing) into an empty cell, and every
                ' value is encoded before it goes into the HTML.
                html.Append("<td>").Append(HttpUtility.HtmlEncode(Convert.ToString(valor))).Append("</td>")
            Next
            html.Append("</tr>")
        Next
        Return html.Append("</table>").ToString()
    End Function

    ''' <summary>The opening of a prescription or dispensing document: patient, date and return date.</summary>
    Private Shared Function Encabezado(ByVal datos As Dictionary(Of String, Object), ByVal proximaconsulta As String) As String
        ' proximaconsulta must be exactly "yyyyMMdd"; anything else makes ParseExact throw
        ' FormatException, which the callers' Try turns into the ERROR answer. The date shown as
        ' "Fecha" is the server's clock at the moment the document is written.
        Return "<p>Paciente: " & HttpUtility.HtmlEncode(datos("Codigo") & " " & datos("Nombre")) &
            "<br/>Fecha: " & Date.Now.ToString("dd/MM/yyyy HH:mm", CultureInfo.InvariantCulture) &
            "<br/>Próxima consulta: " & Date.ParseExact(proximaconsulta, "yyyyMMdd", CultureInfo.InvariantCulture).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture) & "</p>"
    End Function

    ''' <summary>
    ''' The column aliases double as the headings of the record card in fichaPaciente, so renaming
    ''' one changes what that card shows. The LEFT JOIN keeps the patient when no nationality
    ''' matches, with Nacionalidad left as Nothing.
    ''' </summary>
    Private Shared Function Paciente(ByVal bd As BaseDatos, ByVal idpaciente As Object) As Dictionary(Of String, Object)
        Dim filas = bd.Consultar("SELECT p.idpaciente AS Codigo, p.nombre || ' ' || p.apellido AS Nombre, strftime('%d/%m/%Y', p.fechanacimiento) AS " &
                                 """Fecha de nacimiento"", p.edad AS Edad, p.genero AS Genero, p.estado AS ""Estado civil"", n.nombre AS Nacionalidad, " &
                                 "p.ocupacion AS Ocupacion, p.direccion AS Direccion, p.telefono AS Telefono, p.correo AS Correo, p.nhijos AS Hijos, " &
                                 "p.operaciones AS Operaciones, p.alergias AS Alergias, p.recomendado AS ""Recomendado por"", p.datosextras AS Observaciones, " &
                                 "p.foto AS foto FROM paciente p LEFT JOIN nacionalidad n ON n.idnacionalidad = p.idnacionalidad WHERE p.idpaciente = @p0", idpaciente)
        ' An unknown id throws, and the message reaches the page through the caller's "ERROR ..."
        ' answer; every caller asks for the patient before any change.
        If filas.Count = 0 Then Throw New ApplicationException("no existe el paciente " & Convert.ToString(idpaciente))
        Return filas(0)
    End Function

    ''' <summary>Patients with an appointment that has no prescription yet, whose name contains cadenabusqueda.</summary>
    <WebMethod()>
    Public Function ConsultaCreaPacientesTodos(ByVal cadenabusqueda As String, ByVal usuario As String) As List(Of Dictionary(Of String, Object))
        Using bd As New BaseDatos()
            ' DISTINCT keeps a patient with several waiting appointments to one row. An empty
            ' search makes the pattern '%%' and lists every waiting patient; a % or _ typed in the
            ' search acts as a wildcard.
            Return bd.Consultar("SELECT DISTINCT p.idpaciente, p.nombre || ' ' || p.apellido AS nombrepaciente FROM consulta c " &
                                "JOIN paciente p ON p.idpaciente = c.idpaciente WHERE c.fechareceta IS NULL " &
                                "AND p.nombre || ' ' || p.apellido LIKE '%' || @p0 || '%' ORDER BY p.idpaciente", cadenabusqueda)
        End Using
    End Function

    ''' <summary>
    ''' Symptoms whose name contains the text typed; the idsintoma values are what
    ''' RecetaGuardarCompleta looks symptoms up by.
    ''' </summary>
    <WebMethod()>
    Public Function ConsultaSintoma(ByVal busqueda As String) As List(Of Dictionary(Of String, Object))
        Using bd As New BaseDatos()
            Return bd.Consultar("SELECT idsintoma, nombre FROM sintoma WHERE nombre LIKE '%' || @p0 || '%' ORDER BY nombre", busqueda)
        End Using
    End Function

    ''' <summary>opcion 1: treatments; 2: medicines with their stock. The name goes as idtratamiento.</summary>
    <WebMethod()>
    Public Function ConsultaTratamiento(ByVal busqueda As String, ByVal opcion As Integer) As List(Of Dictionary(Of String, Object))
        Using bd As New BaseDatos()
            ' Any opcion other than 2 gives treatments. The WHERE clause is appended to whichever
            ' SELECT is chosen, and treatments get an empty existencia so that both lists have the
            ' same two fields.
            Return bd.Consultar(If(opcion = 2, "SELECT nombre AS idtratamiento, existencia FROM medicina",
                                               "SELECT nombre AS idtratamiento, '' AS existencia FROM tratamiento") &
                                " WHERE nombre LIKE '%' || @p0 || '%' ORDER BY nombre", busqueda)
        End Using
    End Function

    ''' <summary>
    ''' Saves the prescription on the patient's waiting appointment, which then leaves the waiting
    ''' list and waits to be dispensed; answers the prescription document's URL.
    ''' </summary>
    <WebMethod()>
    Public Function RecetaGuardarCompleta(ByVal arregloSintoma As List(Of Dictionary(Of String, Object)), ByVal arregloMedicina As List(Of Dictionary(Of String, Object)),
                                          ByVal arregloTratamiento As List(Of Dictionary(Of String, Object)), ByVal usuario As Integer,
                                          ByVal idpaciente As Integer, ByVal Varproximaconsulta As String) As String
        ' Any exception in the block, whether from Paciente, the date, a name that is not in a
        ' catalogue or the document file, becomes the ERROR answer. The transaction is then
        ' disposed without Commit, which rolls back every change made here.
        Try
            Using bd As New BaseDatos(), transaccion = bd.IniciarTransaccion()
                Dim datos = Paciente(bd, idpaciente)
                ' When a patient has several waiting appointments, the newest one gets the
                ' prescription and the older ones stay on the waiting list.
                Dim espera = bd.Consultar("SELECT idconsulta FROM consulta WHERE idpaciente = @p0 AND fechareceta IS NULL ORDER BY idconsulta DESC LIMIT 1", idpaciente)
                If espera.Count = 0 Then Throw New ApplicationException("el paciente no tiene una cita en espera")
                Dim idconsulta = espera(0)("idconsulta")
                ' Setting fechareceta takes the appointment off ConsultaCreaPacientesTodos' list
                ' (fechareceta IS NULL) and puts it on DespacharRecetas' list. The parameters are
                ' @p0 idconsulta, @p1 usuario, and @p2 the return date in stored "yyyy-MM-dd"
                ' form.
                bd.Ejecutar("UPDATE consulta SET fechareceta = datetime('now', 'localtime'), idusuario = @p1, proximaconsulta = @p2 WHERE idconsulta = @p0",
                            idconsulta, usuario, WSPaciente.FechaDesdePagina(Varproximaconsulta))
                ' Each entry pairs a list from the page with the key field read from its elements
                ' and an INSERT ... SELECT that adds one row per matching catalogue row. Symptoms
                ' are matched by id, treatments and medicines by name. The medicine row's last
                ' value, NULL, is the quantity that ConfirmarReceta fills in later.
                Dim lineas = {
                    New With {.datos = arregloSintoma, .campo = "idsintoma", .sql = "INSERT INTO recetasintoma SELECT @p0, idsintoma, @p2 FROM sintoma WHERE idsintoma = @p1"},
                    New With {.datos = arregloTratamiento, .campo = "idtratamiento", .sql = "INSERT INTO recetatratamiento SELECT @p0, idtratamiento, @p2 FROM tratamiento WHERE nombre = @p1"},
                    New With {.datos = arregloMedicina, .campo = "idmedicina", .sql = "INSERT INTO recetamedicina SELECT @p0, idmedicina, @p2, NULL FROM medicina WHERE nombre = @p1"}}
                For Each linea In lineas
                    For Each elemento In linea.datos
                        ' The parameters are @p0 the consultation, @p1 the element's key and @p2
                        ' its observaciones. When the name or id is not in the catalogue, the
                        ' SELECT yields nothing, the insert changes 0 rows, and the whole
                        ' prescription is refused. An element without the "observaciones" key
                        ' throws KeyNotFoundException.
                        If bd.Ejecutar(linea.sql, idconsulta, elemento(linea.campo), elemento("observaciones")) = 0 Then
                            ' Substring(2) drops the leading "id", so "idmedicina" gives "no
                            ' existe medicina ..." followed by the value sent.
                            Throw New ApplicationException("no existe " & linea.campo.Substring(2) & " " & Convert.ToString(elemento(linea.campo)))
                        End If
                    Next
                Next
                ' The document is built inside the transaction by reading back the rows just
                ' inserted, so a failure writing it still rolls the prescription back;
                ' consultation 12 gives "receta-12.html".
                Dim url = Documento("receta-" & idconsulta & ".html", "Receta " & idconsulta,
                    Encabezado(datos, Varproximaconsulta) &
                    "<h3>Síntomas</h3>" & Tabla(bd.Consultar("SELECT s.nombre, r.observaciones FROM recetasintoma r JOIN sintoma s USING (idsintoma) WHERE r.idconsulta = @p0", idconsulta), "Síntoma", "Observaciones") &
                    "<h3>Tratamientos</h3>" & Tabla(bd.Consultar("SELECT t.nombre, r.observaciones FROM recetatratamiento r JOIN tratamiento t USING (idtratamiento) WHERE r.idconsulta = @p0", idconsulta), "Tratamiento", "Observaciones") &
                    "<h3>Medicamentos</h3>" & Tabla(bd.Consultar("SELECT m.nombre, r.observaciones FROM recetamedicina r JOIN medicina m USING (idmedicina) WHERE r.idconsulta = @p0", idconsulta), "Medicamento", "Observaciones"))
                ' Commit comes only after every insert and the document have succeeded.
                transaccion.Commit()
                Return url
            End Using
        Catch ex As Exception
            Return "ERROR al guardar la receta: " & ex.Message
        End Try
    End Function

    ''' <summary>Prescriptions not yet dispensed.</summary>
    <WebMethod()>
    Public Function DespacharRecetas() As List(Of Dictionary(Of String, Object))
        Using bd As New BaseDatos()
            ' These are the consultations between prescribing and dispensing: fechareceta is set
            ' and fechadespacho is not.
            Return bd.Consultar("SELECT c.idpaciente, c.idconsulta, p.nombre || ' ' || p.apellido AS nombrepaciente FROM consulta c " &
                                "JOIN paciente p ON p.idpaciente = c.idpaciente WHERE c.fechareceta IS NOT NULL AND c.fechadespacho IS NULL ORDER BY c.idconsulta")
        End Using
    End Function

    ''' <summary>A prescription's rows: treatments (no idmedicina), then medicines with their stock; fecha is the return date.</summary>
    <WebMethod()>
    Public Function PacienteReceta(ByVal idreceta As Integer) As List(Of Dictionary(Of String, Object))
        Using bd As New BaseDatos()
            ' idreceta is the consultation id. In UNION ALL the column names come from the first
            ' SELECT, so medicine rows carry the name in idmedicina and an empty idtratamiento.
            ' The return date repeats on every row, and a prescription with neither treatments nor
            ' medicines gives no rows, so it gives no date either.
            Return bd.Consultar("SELECT t.nombre AS idtratamiento, '' AS idmedicina, '' AS existencia, strftime('%d/%m/%Y', c.proximaconsulta) AS fecha " &
                                "FROM recetatratamiento r JOIN tratamiento t USING (idtratamiento) JOIN consulta c USING (idconsulta) WHERE r.idconsulta = @p0 " &
                                "UNION ALL SELECT '', m.nombre, m.existencia, strftime('%d/%m/%Y', c.proximaconsulta) " &
                                "FROM recetamedicina r JOIN medicina m USING (idmedicina) JOIN consulta c USING (idconsulta) WHERE r.idconsulta = @p0", idreceta)
        End Using
    End Function

    ''' <summary>
    ''' Dispenses a prescription: each medicine's stock goes down by its quantity (refused when above
    ''' the stock), the prescription is marked dispensed with its return date; answers the
    ''' dispensing document's URL.
    ''' </summary>
    <WebMethod()>
    Public Function ConfirmarReceta(ByVal arregloMedicina As List(Of Dictionary(Of String, Object)), ByVal idpaciente As Integer, ByVal idreceta As Integer,
                                    ByVal numeromedicamentos As Integer, ByVal Varproximaconsulta As String) As String
        Try
            ' Stock reductions, quantities and the dispensed mark share this transaction, so
            ' refusing a later medicine also restores the stock already taken for earlier ones.
            Using bd As New BaseDatos(), transaccion = bd.IniciarTransaccion()
                Dim datos = Paciente(bd, idpaciente)
                ' This update is the guard: it changes a row only for a prescribed, not yet
                ' dispensed consultation of this patient. A second call for the same receta
                ' changes 0 rows and is refused, so stock cannot be taken twice. The return date
                ' sent from the dispensing page replaces the one saved with the prescription.
                If bd.Ejecutar("UPDATE consulta SET fechadespacho = datetime('now', 'localtime'), proximaconsulta = @p2 WHERE idconsulta = @p0 AND idpaciente = @p1 " &
                               "AND fechareceta IS NOT NULL AND fechadespacho IS NULL", idreceta, idpaciente, WSPaciente.FechaDesdePagina(Varproximaconsulta)) = 0 Then
                    Throw New ApplicationException("la receta " & idreceta & " no está pendiente de despacho")
                End If
                ' Each element's "idmedicina" holds the medicine's name, as PacienteReceta answers
                ' it, and "cantidad" holds the amount to dispense.
                For Each medicina In arregloMedicina
                    ' The quantity is read through its string form, so "3" or 3 both give 3; text
                    ' that is not an integer throws FormatException.
                    Dim cantidad = Integer.Parse(Convert.ToString(medicina("cantidad")), CultureInfo.InvariantCulture)
                    ' Zero is allowed: it records a quantity of 0 and leaves the stock as it is.
                    If cantidad < 0 Then Throw New ApplicationException("cantidad inválida de " & Convert.ToString(medicina("idmedicina")))
                    ' If the name is not in the catalogue, the subquery is NULL and matches
                    ' nothing; if the medicine is not on this prescription, nothing matches
                    ' either. Both cases change 0 rows and refuse the dispensing.
                    If bd.Ejecutar("UPDATE recetamedicina SET cantidad = @p2 WHERE idconsulta = @p0 AND idmedicina = (SELECT idmedicina FROM medicina WHERE nombre = @p1)",
                                   idreceta, medicina("idmedicina"), cantidad) = 0 Then
                        Throw New ApplicationException(Convert.ToString(medicina("idmedicina")) & " no está en la receta " & idreceta)
                    End If
                    ' The check and the decrement are one statement. With existencia 5, a quantity
                    ' of 3 leaves 2, while a quantity of 6 matches no row and refuses the
                    ' dispensing. Here @p0 is the name and @p1 the quantity.
                    If bd.Ejecutar("UPDATE medicina SET existencia = existencia - @p1 WHERE nombre = @p0 AND existencia >= @p1", medicina("idmedicina"), cantidad) = 0 Then
                        Throw New ApplicationException("no hay existencia suficiente de " & Convert.ToString(medicina("idmedicina")))
                    End If
                Next
                ' Stock is read after the decrements within the same transaction, so the document
                ' shows what remains. A prescribed medicine that was not sent keeps a NULL
                ' quantity and shows an empty cell.
                Dim url = Documento("despacho-" & idreceta & ".html", "Despacho de la receta " & idreceta,
                    Encabezado(datos, Varproximaconsulta) &
                    Tabla(bd.Consultar("SELECT m.nombre, r.cantidad, m.existencia FROM recetamedicina r JOIN medicina m USING (idmedicina) WHERE r.idconsulta = @p0", idreceta),
                          "Medicamento", "Cantidad despachada", "Existencia"))
                ' Nothing is saved unless every medicine passed and the document was written.
                transaccion.Commit()
                Return url
            End Using
        Catch ex As Exception
            Return "ERROR al despachar la receta: " & ex.Message
        End Try
    End Function

    ''' <summary>The patient's record card: data and photo.</summary>
    <WebMethod()>
    Public Function fichaPaciente(ByVal idPaciente As Integer) As String
        Try
            Using bd As New BaseDatos()
                Dim datos = Paciente(bd, idPaciente)
                Dim html As New Text.StringBuilder()
                ' A NULL photo becomes "" through Convert.ToString, so only a patient with a
                ' stored path gets an image.
                If Not String.IsNullOrEmpty(Convert.ToString(datos("foto"))) Then
                    ' Photos are stored relative to /privado/, as "fotos/paciente-{id}.jpg", while
                    ' the card lives in /privado/documentos/, so "../" is needed to reach them
                    ' from it.
                    html.Append("<img src=""../").Append(HttpUtility.HtmlAttributeEncode(datos("foto"))).Append(""" alt=""Foto"" style=""float:right""/>")
                End If
                html.Append("<table cellpadding=""4"">")
                ' Each remaining column of Paciente becomes a row, headed by its alias, such as
                ' "Fecha de nacimiento"; only foto is left out, because it is shown as the image.
                For Each campo In datos.Where(Function(c) c.Key <> "foto")
                    html.Append("<tr><th align=""left"">").Append(HttpUtility.HtmlEncode(campo.Key)).Append("</th><td>") _
                        .Append(HttpUtility.HtmlEncode(Convert.ToString(campo.Value))).Append("</td></tr>")
                Next
                ' Each request rewrites the same "ficha-{id}.html", so the card always shows the
                ' current data.
                Return Documento("ficha-" & idPaciente & ".html", "Ficha del paciente " & idPaciente, html.Append("</table>").ToString())
            End Using
        Catch ex As Exception
            Return "ERROR al mostrar la ficha: " & ex.Message
        End Try
    End Function

End Class
